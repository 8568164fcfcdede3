' Computes integer square roots and remainders of multi-digit numbers held in arrays, where index
' 1 is the lowest digit in base pow and the top index carries the sign; it also formats and
' compares such arrays. Each root routine seeds an estimate from the top three digits with
' Math.Sqrt and spreads that estimate back into base-pow digits. It then refines the estimate by
' divide, add and halve passes through the module's array arithmetic. Finally it squares the root
' and subtracts it from the input to get the remainder, moving the root by one where that test
' calls for it. The routines share module-level state such as pow, ardim, the constant arrays and
' the Lcs pass counter.
Partial Module Module1


    ''' <summary>
    ''' Writes the root into rem2/lrem2 and a remainder into prest/lrest after a fixed number of
    ''' refinement passes. The outputs land in the caller's arrays, because a ByVal array parameter
    ''' still refers to the same array.
    ''' </summary>
    Public Sub Sqr_array_25(ByVal pin() As Object, ByVal lin As Object, ByVal rem2() As Object, ByRef lrem2 As Object, ByVal prest() As Object, ByRef lrest As Object)
        Dim i, lr1, lp5, lp6, lq, flag, sr As Integer
        Dim p5(100), p6(100), rem1(100), quot(100) As Object
        Dim [rem], temp As Object
        Dim cond As Object
        temp = 0
        [rem] = 0
        ' flag stays 0 here, which switches off every trace call below; setting it to 1 turns them
        ' on.
        flag = 0
        two(1) = 2
        ltwo = 1
        ' lr1 is the root's digit count, ceil(lin/2): lin=5 gives Int(3.0)=3, and lin=4 gives
        ' Int(2.5)=2.
        lr1 = Int(lin / 2 + 0.5)
        For i = 0 To ardim
            rem1(i) = 0
            p5(i) = 0
        Next i
        If flag = 1 Then Print_array("Sqr_array " + Str(sr) + " pin", pin, lin)
        ' cond is the input's value taken from its top three digits at their true place values;
        ' with lin=1 the index-0 term is scaled by pow^-1. A zero cond exits early with root 0 and
        ' remainder 0, each of length 1.
        If lin = 1 Then
            cond = pin(lin) * pow ^ (lin - 1) + pin(lin - 1) * pow ^ (lin - 2)
        Else
            cond = pin(lin) * pow ^ (lin - 1) + pin(lin - 1) * pow ^ (lin - 2) + pin(lin - 2) * pow ^ (lin - 3)
        End If
        If cond = 0 Then
            rem2(1) = 0
            lrem2 = 1
            prest(1) = 0
            lrest = 1
            Exit Sub
        End If
        If flag = 1 Then
        End If
        ' Spreads sqrt(cond) over lr1 digits: dividing by pow^(lr1-1) puts the top digit in the
        ' integer part, and each later step keeps the fraction times pow. Example with pow=10 and
        ' pin=12345: cond=12300, sqrt≈110.905, and 1.10905 yields digits 1, 1, 0, i.e. 110.
        For ir = 1 To lr1
            If ir = 1 Then
                temp = Math.Sqrt(cond)
                [rem] = temp / pow ^ (lr1 - 1)
                rem1(lr1) = Int([rem])
                If flag = 1 Then
                End If
            Else
                [rem] = ([rem] - Int([rem])) * pow
                rem1(lr1 - ir + 1) = Int([rem])
                If flag = 1 Then
                End If
            End If
        Next ir
        sr = 0
        ' Runs exactly six passes (sr 1 to 6). Each pass sets prest to pin minus rem1². It then
        ' adds rem1 to Div_array's p6 output from pin and rem1, and lets Div_2_array write the new
        ' rem1, the averaging form of x = (x + n/x)/2.
        Do
            sr = sr + 1
            If flag = 1 Then Print_array("Sqr_array " + Str(sr) + " rem1", rem1, lr1)
            Mul_array(rem1, lr1, rem1, lr1, p5, lp5)
            If flag = 1 Then Print_array("Sqr_array " + Str(sr) + " pin ", pin, lin)
            If flag = 1 Then Print_array("Sqr_array " + Str(sr) + " p5  ", p5, lp5)
            Sub_array(pin, lin, p5, lp5, prest, lrest)
            If flag = 1 Then Print_array("Sqr_array " + Str(sr) + " prest", prest, lrest)
            Div_array(pin, lin, rem1, lr1, p6, lp6, quot, lq)
            If flag = 1 Then Print_array("Sqr_array " + Str(sr) + " p6  ", p6, lp6)
            Add_array(rem1, lr1, p6, lp6, p6, lp6)
            If flag = 1 Then Print_array("Sqr_array " + Str(sr) + " p6  ", p6, lp6)
            Div_2_array(p6, lp6, rem1, lr1, quot, lq)
            If flag = 1 Then Print_array("Sqr_array " + Str(sr) + " rem1  ", rem1, lr1)
        Loop While sr <= 5
        For i = 0 To lr1
            rem2(i) = rem1(i)
        Next i
        lrem2 = lr1
        ' one is set to the one-digit value 1 so Add_array can form root+1. That root+1 and its
        ' remainder replace the outputs only if pin - (root+1)² has a non-negative top digit;
        ' otherwise prest keeps what the last pass wrote.
        one(1) = 1
        lone = 1
        Add_array(rem1, lr1, one, lone, rem1, lr1)
        Mul_array(rem1, lr1, rem1, lr1, p5, lp5)
        Sub_array(pin, lin, p5, lp5, p6, lp6)
        If p6(lp6) >= 0 Then
            For i = 0 To lr1
                rem2(i) = rem1(i)
                prest(i) = p6(i)
            Next i
            lrem2 = lr1
            lrest = lp6
        End If
        If flag = 1 Then Print_array("Sqr_array " + Str(lrem2) + " rem2 ", rem2, lrem2)
        If flag = 1 Then Print_array("Sqr_array " + Str(lrest) + " prest ", prest, lrest)
    End Sub

    ''' <summary>
    ''' Long-digit root that repeats its refinement until two successive estimates match or Lcs
    ''' reaches 10. Lcs is module-level, so it still holds the pass count after return.
    ''' </summary>
    Public Sub Sqr_Int_array(ByVal pin() As Long, ByVal lin As Integer, ByVal out2() As Long, ByRef lout2 As Integer, ByVal prest() As Long, ByRef lrest As Integer)
        Dim i, lr1, lp5, lp6, lq, flag As Integer
        Dim p5(100), p6(100), rem1(100), quot(100) As Long
        Dim [rem], temp2, temp3 As Double
        Dim cond, temp As Object
        Lcs = 0
        temp = 1
        [rem] = 0
        flag = 0
        itwo(1) = 2
        ltwo = 1
        lr1 = Int(lin / 2 + 0.5)
        For i = 0 To ardim
            rem1(i) = 0
            p5(i) = 0
        Next i
        If flag = 1 Then Print_Int_array("Sqr_Int_array " + Str(Lcs) + " pin", pin, lin)
        If temp = 1 Then
            If lin = 1 Then
                temp2 = pin(lin) * pow ^ (lin - 1) + pin(lin - 1) * pow ^ (lin - 2)
            Else
                temp2 = pin(lin) * pow ^ (lin - 1) + pin(lin - 1) * pow ^ (lin - 2) + pin(lin - 2) * pow ^ (lin - 3)
            End If
            If temp2 = 0 Then
                out2(1) = 0
                lout2 = 1
                prest(1) = 0
                lrest = 1
                Exit Sub
            End If
            For ir = 1 To lr1
                If ir = 1 Then
                    temp3 = Math.Sqrt(temp2)
                    [rem] = temp3 / pow ^ (lr1 - 1)
                    rem1(lr1) = Int([rem])
                Else
                    [rem] = ([rem] - Int([rem])) * pow
                    rem1(lr1 - ir + 1) = Int([rem])
                End If
            Next ir
            ' Raising the lowest digit by one moves the truncated seed upward: in the 12345
            ' example, 110 becomes 111.
            rem1(1) = rem1(1) + 1
            If flag = 1 Then
            End If
        Else
            Convert_Int_Array_FP(pin, lin, temp2)
            temp3 = Math.Sqrt(temp2)
            Convert_FP_Int_Array(temp3, rem1, lr1)
            If flag = 1 Then Print_Int_array("Sqr_Int_array " + Str(Lcs) + " temp3 ", rem1, lr1)
        End If
        If flag = 1 Then Print_Int_array("Sqr_Int_array " + Str(Lcs) + " rem1", rem1, lr1)
        Mul_Int_array(rem1, lr1, rem1, lr1, p5, lp5)
        If flag = 1 Then Print_Int_array("Sqr_Int_array " + Str(Lcs) + " p5  ", p5, lp5)
        ' prest gets pin - rem1² for the seed; inside the loop prest is also handed to
        ' Div_int_array and Div_2_Int_array as an output slot.
        Sub_Int_array(pin, lin, p5, lp5, prest, lrest)
        If flag = 1 Then Print_Int_array("Sqr_Int_array " + Str(Lcs) + " prest", prest, lrest + 1)
        Do
            Lcs = Lcs + 1
            Div_int_array(pin, lin, rem1, lr1, p6, lp6, prest, lrest)
            If flag = 1 Then Print_Int_array("Sqr_Int_array " + Str(Lcs) + " quot  ", p6, lp6)
            If flag = 1 Then Print_Int_array("Sqr_Int_array " + Str(Lcs) + " rem  ", prest, lrest)
            Add_Int_array(rem1, lr1, p6, lp6, p6, lp6)
            If flag = 1 Then Print_Int_array("Sqr_Int_array " + Str(Lcs) + " p6  ", p6, lp6)
            Div_2_Int_array(p6, lp6, quot, lq, prest, lrest)
            If flag = 1 Then Print_Int_array("Sqr_Int_array " + Str(Lcs) + " rem2 ", quot, lq)
            ' cond compares the previous estimate in rem1 with the new one in quot before rem1 is
            ' overwritten; a result of 0 ends the loop.
            cond = Test_Abs_Int_array(rem1, lr1, quot, lq)
            For i = 0 To lr1
                rem1(i) = quot(i)
            Next i
            lr1 = lq
            If flag = 1 Then Print_Int_array("Sqr_Int_array " + Str(Lcs) + " cond " + Str(cond) + " rem1  ", rem1, lr1)
        Loop Until cond = 0 Or Lcs = 10
        ' The final remainder is pin - rem1²; a negative top digit means the root overshot and is
        ' reduced by ione before the remainder is recomputed.
        Mul_Int_array(rem1, lr1, rem1, lr1, p5, lp5)
        If flag = 1 Then Print_Int_array("Sqr_Int_array " + Str(Lcs) + " p5 ", p5, lp5)
        Sub_Int_array(pin, lin, p5, lp5, prest, lrest)
        ' Passes that end on the larger of two alternating values leave the root one too large.
        If prest(lrest) < 0 Then
            Sub_Int_array(rem1, lr1, ione, lone, rem1, lr1)
            Mul_Int_array(rem1, lr1, rem1, lr1, p5, lp5)
            Sub_Int_array(pin, lin, p5, lp5, prest, lrest)
        End If
        If flag = 1 Then Print_Int_array("Sqr_Int_array " + Str(Lcs) + " prest", prest, lrest)
        For i = 0 To lr1
            out2(i) = rem1(i)
        Next i
        lout2 = lr1
    End Sub

    ''' <summary>
    ''' Long-digit form of Sqr_array_25, with the same seed, the same six passes and the same root+1
    ''' test. It adds the constant 1 through Add_C_Int_array instead of an array holding 1.
    ''' </summary>
    Public Sub Sqr_Int_array_25(ByVal pin() As Long, ByVal lin As Integer, ByVal rem2() As Long, ByRef lrem2 As Integer, ByVal prest() As Long, ByRef lrest As Integer)
        Dim i, lr1, lp5, lp6, lq, flag, sr As Integer
        Dim p5(100), p6(100), rem1(100), quot(100) As Long
        Dim [rem], temp As Object
        Dim cond As Object
        temp = 0
        [rem] = 0
        flag = 0
        itwo(1) = 2
        ltwo = 1
        lr1 = Int(lin / 2 + 0.5)
        For i = 0 To ardim
            rem1(i) = 0
            p5(i) = 0
        Next i
        If flag = 1 Then Print_Int_array("Sqr_Int_array " + Str(sr) + " pin", pin, lin)
        If lin = 1 Then
            cond = pin(lin) * pow ^ (lin - 1) + pin(lin - 1) * pow ^ (lin - 2)
        Else
            cond = pin(lin) * pow ^ (lin - 1) + pin(lin - 1) * pow ^ (lin - 2) + pin(lin - 2) * pow ^ (lin - 3)
        End If
        If cond = 0 Then
            rem2(1) = 0
            lrem2 = 1
            prest(1) = 0
            lrest = 1
            Exit Sub
        End If
        If flag = 1 Then
        End If
        For ir = 1 To lr1
            If ir = 1 Then
                temp = Math.Sqrt(cond)
                [rem] = temp / pow ^ (lr1 - 1)
                rem1(lr1) = Int([rem])
                If flag = 1 Then
                End If
            Else
                [rem] = ([rem] - Int([rem])) * pow
                rem1(lr1 - ir + 1) = Int([rem])
                If flag = 1 Then
                End If
            End If
        Next ir
        sr = 0
        Do
            sr = sr + 1
            If flag = 1 Then Print_Int_array("Sqr_Int_array " + Str(sr) + " rem1", rem1, lr1)
            Mul_Int_array(rem1, lr1, rem1, lr1, p5, lp5)
            If flag = 1 Then Print_Int_array("Sqr_Int_array " + Str(sr) + " pin ", pin, lin)
            If flag = 1 Then Print_Int_array("Sqr_Int_array " + Str(sr) + " p5  ", p5, lp5)
            Sub_Int_array(pin, lin, p5, lp5, prest, lrest)
            If flag = 1 Then Print_Int_array("Sqr_Int_array " + Str(sr) + " prest", prest, lrest + 1)
            Div_int_array(pin, lin, rem1, lr1, p6, lp6, quot, lq)
            If flag = 1 Then Print_Int_array("Sqr_Int_array " + Str(sr) + " p6  ", p6, lp6)
            Add_Int_array(rem1, lr1, p6, lp6, p6, lp6)
            If flag = 1 Then Print_Int_array("Sqr_Int_array " + Str(sr) + " p6  ", p6, lp6)
            Div_2_Int_array(p6, lp6, rem1, lr1, quot, lq)
            If flag = 1 Then Print_Int_array("Sqr_Int_array " + Str(sr) + " rem1  ", rem1, lr1)
        Loop While sr <= 5
        For i = 0 To lr1
            rem2(i) = rem1(i)
        Next i
        lrem2 = lr1
        Add_C_Int_array(rem1, lr1, 1, rem1, lr1)
        Mul_Int_array(rem1, lr1, rem1, lr1, p5, lp5)
        If flag = 1 Then Print_Int_array("Sqr_Int_array " + Str(sr) + " rem  ", p5, lp5)
        Sub_Int_array(pin, lin, p5, lp5, p6, lp6)
        If flag = 1 Then Print_Int_array("Sqr_Int_array " + Str(sr) + " rest  ", p6, lp6)
        ' Root+1 is accepted only when pin - (root+1)² has a non-negative top digit; otherwise
        ' rem2 keeps the refined root and prest keeps what the last pass wrote.
        If p6(lp6) >= 0 Then
            For i = 0 To lr1
                rem2(i) = rem1(i)
                prest(i) = p6(i)
            Next i
            lrem2 = lr1
            lrest = lp6
        End If
        If flag = 1 Then Print_Int_array("Sqr_Int_array " + Str(lr1) + " rem2 ", rem2, lrem2)
        If flag = 1 Then Print_Int_array("Sqr_Int_array " + Str(lrest) + " prest ", prest, lrest)
    End Sub

    ''' <summary>
    ''' Builds a trace line of index/digit pairs from the top index down. f turns on at the first
    ''' nonzero digit, so leading zeros are skipped while later zeros are kept. The write to p1(0)
    ''' changes the caller's array.
    ''' </summary>
    Public Sub Print_array(ByVal a As Object, ByVal p1() As Object, ByVal lp1 As Object)
        Dim s1 As String
        Dim f As Object
        p1(0) = 0
        s1 = a + " "
        f = 0
        For i = lp1 To 0 Step -1
            If p1(i) <> 0 Or f = 1 Then
                f = 1
                s1 = s1 + Str(i) + Str(p1(i))
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Same formatting for Long arrays, without writing to index 0.
    ''' </summary>
    Public Sub Print_Int_array(ByVal a As String, ByVal p1() As Long, ByVal lp1 As Integer)
        Dim s1 As String
        Dim f As Object
        Dim itemp As String
        s1 = a + " "
        f = 0
        For i = lp1 To 0 Step -1
            If p1(i) <> 0 Or f = 1 Then
                f = 1
                itemp = Str(p1(i))
                s1 = s1 + Str(i) + itemp
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Returns 1, -1 or 0 when p1 is greater than, less than or equal to p2. Each sign comes from
    ''' the top digit, and mixed signs decide at once. With equal signs, the longer array has the
    ''' larger magnitude, which holds only when the top digits are nonzero, and the result is
    ''' flipped by sga for negatives.
    ''' </summary>
    Public Function Test_array(ByVal p1() As Object, ByVal lp1 As Object, ByVal p2() As Object, ByVal lp2 As Object)
        Dim i As Object
        Dim sga, sgb As Object
        sga = 1
        sgb = 1
        If p1(lp1) < 0 Then sga = -1
        If p2(lp2) < 0 Then sgb = -1
        If sga = 1 And sgb = -1 Then
            Return (1)
        ElseIf sga = -1 And sgb = 1 Then
            Return (-1)
        End If
        If lp1 > lp2 Then
            Return (1 * sga)
        ElseIf lp1 < lp2 Then
            Return (-1 * sga)
        Else
            ' Equal lengths compare magnitudes from the top digit down to index 1, ignoring index
            ' 0. For example, -5 vs -7 gives |5|<|7|, so the result is -1*sga = 1, meaning -5 is
            ' greater.
            For i = lp1 To 1 Step -1
                If Math.Abs(p1(i)) > Math.Abs(p2(i)) Then
                    Return (1 * sga)
                ElseIf Math.Abs(p1(i)) < Math.Abs(p2(i)) Then
                    Return (-1 * sga)
                End If
            Next i
        End If
        Return (0)
    End Function
End Module
