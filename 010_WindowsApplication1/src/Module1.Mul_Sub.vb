' Numbers are held as arrays of limbs in base pow, with limb 1 least significant, a separate
' length that is the index of the top limb, and the sign carried by that top limb. The multiply
' routines take absolute values by flipping the top limb of each input in place. They then run
' schoolbook multiplication into a 101-entry scratch buffer, pushing carries up to two limbs
' ahead, and afterwards restore the inputs and put the sign on the result's top limb. Subtraction
' negates the top limb of a copy of the subtrahend and hands off to the matching add routine.
' Sqr_array builds a floating-point root estimate from the top limbs, refines it with Newton steps
' made of Div_array, Add_array and Div_2_array, and steps it down by one when the remainder comes
' out negative.
Imports System.Math
Imports VB = Microsoft.VisualBasic
Partial Module Module1

#Region "Public_Variables_and_constants"

    ''' <summary>
    ''' Upper bound of the scratch arrays declared with (ardim), giving indexes 0..ardim; the
    ''' subtract routines also copy that many entries from their inputs.
    ''' </summary>
    Public Const ardim As Integer = 100



#End Region


#Region "Multiply"

    ''' <summary>
    ''' Multiplies two signed limb arrays, doing each limb product and carry split in Double
    ''' arithmetic, and returns the product in out1 with its top index in lout1. lin1 + lin2 must
    ''' stay at or below 99 so that temp1(min + 2) stays inside the 101-entry buffer.
    ''' </summary>
    Sub Mul_IntS_array(ByVal in1() As Int64, ByVal lin1 As Integer, ByVal in2() As Int64, ByVal lin2 As Integer, ByVal out1() As Int64, ByRef lout1 As Integer)

        Dim min, max As Integer

        Dim temp_long As Double

        Dim temp1() As Int64 = New Int64(100) {}

        Dim tem2, diver, temp As Double

        Dim tem_cond As Int64, tem_cond2 As Int64, pflag As Integer, i, j As Integer

        Dim debug As Integer = 0
        Imask = ""
        pflag = 1


        ' The top limbs are saved so the in-place sign flips below can be undone before returning;
        ' the arrays are references, so the caller's arrays carry the flip while this runs.
        tem_cond = in1(lin1)
        tem_cond2 = in2(lin2)

        ' pflag ends as -1 only when exactly one input is negative.
        If tem_cond < 0 Then
            in1(lin1) = -in1(lin1)
            pflag = -1
        End If

        If tem_cond2 < 0 Then
            in2(lin2) = Math.Abs(in2(lin2))
            pflag = pflag * -1
        End If

        If debug = 1 Then Print_Int_array("Mul_Int_array in1", in1, lin1)
        If debug = 1 Then Print_Int_array("Mul_Int_array in2", in2, lin2)

        ' A product of lin1 and lin2 limbs needs at most lin1 + lin2 limbs; temp1(0) is never
        ' written and stays 0.
        max = lin1 + lin2

        For k As Integer = 1 To max
            temp1(k) = 0
        Next

        For i = 1 To lin1
            For j = 1 To lin2
                min = i + j - 1
                tem2 = in2(j)
                ' Example with pow = 10: in1(i) = 7, in2(j) = 8 and temp1(min) = 3 give 59, so
                ' temp1(min) becomes 9 and the carry 5 is added to temp1(min + 1). If that sum
                ' reaches pow, its own carry goes to temp1(min + 2), which is left unsplit at this
                ' step.
                temp_long = in1(i) * tem2 + temp1(min)
                diver = Int(temp_long / pow)
                temp = temp_long - diver * pow
                temp1(min) = CLng(temp)
                temp_long = temp1(min + 1) + diver
                diver = Int(temp_long / pow)
                temp = temp_long - diver * pow
                temp1(min + 1) = CLng(temp)
                temp1(min + 2) = CLng(temp1(min + 2) + diver)
            Next
        Next

        ' Only one leading zero limb is trimmed, so a zero input gives a result of length lin1 +
        ' lin2 - 1 holding zeros.
        If temp1(max) = 0 Then
            max = max - 1
        End If

        ' Since the sign lives in the top limb, negating that one limb negates the whole product.
        If pflag < 1 Then
            temp1(max) = temp1(max) * -1
        End If

        in1(lin1) = tem_cond
        in2(lin2) = tem_cond2

        For k As Integer = 0 To max
            out1(k) = temp1(k)
        Next
        lout1 = max
        If debug = 1 Then Print_Int_array("Mul_Int_array out1", out1, lout1)

        If debug = 1 Then
        End If

    End Sub

    ''' <summary>
    ''' Same schoolbook steps as Mul_IntS_array but in Int64, so in1(i) * in2(j) plus a partial limb
    ''' must fit in Int64. Unlike that routine, it trims every leading zero limb.
    ''' </summary>
    Sub Mul_Int_array(ByVal in1() As Int64, ByVal lin1 As Integer, ByVal in2() As Int64, ByVal lin2 As Integer, ByVal out1() As Int64, ByRef lout1 As Integer)

        Dim min, max As Integer

        Dim temp_long As Int64

        Dim temp1() As Int64 = New Int64(100) {}

        Dim diver, temp As Int64

        Dim tem_cond As Int64, tem_cond2 As Int64, pflag As Integer, i, j As Integer

        Dim debug As Integer = 0
        pflag = 1

        Imask = "i"


        tem_cond = in1(lin1)
        tem_cond2 = in2(lin2)

        If tem_cond < 0 Then
            in1(lin1) = -in1(lin1)
            pflag = -1
        End If

        If tem_cond2 < 0 Then
            in2(lin2) = Math.Abs(in2(lin2))
            pflag = pflag * -1
        End If

        If debug = 1 Then Print_Int_array("Mul_IInt_array in1", in1, lin1)
        If debug = 1 Then Print_Int_array("Mul_IInt_array in2", in2, lin2)

        max = lin1 + lin2

        For k As Integer = 1 To max
            temp1(k) = 0
        Next

        For i = 1 To lin1
            For j = 1 To lin2
                min = i + j - 1
                temp_long = in1(i) * in2(j) + temp1(min)
                ' The / operator yields a Double and Int floors it, so diver is the carry and temp
                ' is the digit 0..pow-1 for a non-negative temp_long.
                diver = Int(temp_long / pow)
                temp = temp_long - diver * pow
                temp1(min) = temp
                temp_long = temp1(min + 1) + diver
                diver = Int(temp_long / pow)
                temp = temp_long - diver * pow
                temp1(min + 1) = temp
                temp1(min + 2) = temp1(min + 2) + diver
            Next
        Next

        ' Leading zeros are dropped, down to length 1 when an input is zero.
        Do While max > 1 And temp1(max) = 0
            max = max - 1
        Loop

        If pflag < 1 Then
            temp1(max) = temp1(max) * -1
        End If

        in1(lin1) = tem_cond
        in2(lin2) = tem_cond2

        For k As Integer = 0 To max
            out1(k) = temp1(k)
        Next
        lout1 = max
        If debug = 1 Then Print_Int_array("Mul_IInt_array out1", out1, lout1)

        If debug = 1 Then
        End If

    End Sub
    ''' <summary>
    ''' Forms limbs the same way as Mul_Int_array. Here the result length comes from scanning down
    ''' for the highest positive limb, and the sign is applied to out1 after the copy.
    ''' </summary>
    Sub Mul_IInt_array_old(ByVal p1() As Int64, ByVal lp1 As Integer, ByVal p2() As Int64, ByVal lp2 As Integer, ByVal out1() As Int64, ByRef lout1 As Integer)

        Dim q0 As Int64, min, max As Integer, temp1() As Int64 = New Int64(100) {}, buf_sign As Integer

        Dim temp, q1, error1 As Int64, tem1, tem2 As Int64

        Dim i, j As Integer
        Dim debug As Integer = 0
        buf_sign = 1 ' In this version the numbers must be positive
        Imask = ""

        tem1 = p1(lp1)
        tem2 = p2(lp2)

        If tem1 < 0 Then
            p1(lp1) = -p1(lp1)
            buf_sign = -1
        End If

        If tem2 < 0 Then
            p2(lp2) = Math.Abs(p2(lp2))
            buf_sign = buf_sign * -1
        End If

        If debug = 1 Then Print_Int_array("Mul_IInt_array p1", p1, lp1)
        If debug = 1 Then Print_Int_array("Mul_IInt_array p2", p2, lp2)

        ' max stays 1 when no limb is positive, so a zero product has length 1.
        max = 1
        For k As Integer = 1 To lp1 + lp2 + 1
            temp1(k) = 0
        Next

        For i = 1 To lp1
            For j = 1 To lp2
                ' These operations are for analysis only, the code shuld be simplified for speed
                min = i + j - 1
                temp = p1(i) * p2(j) + temp1(min)
                q1 = Int(temp / pow)
                q0 = q1 * pow
                error1 = temp - q0
                temp1(min) = error1
                temp = temp1(min + 1) + q1
                q1 = Int(temp / pow)
                q0 = q1 * pow
                error1 = temp - q0
                temp1(min + 1) = error1
                temp1(min + 2) = temp1(min + 2) + q1
            Next
        Next


        For k As Integer = lp1 + lp2 + 1 To 1 Step -1
            If temp1(k) > 0 Then
                max = k
                Exit For
            End If
        Next

        For k As Integer = 0 To max
            out1(k) = temp1(k)
        Next
        lout1 = max

        If buf_sign < 1 Then
            out1(lout1) = out1(lout1) * -1
        End If

        p1(lp1) = tem1
        p2(lp2) = tem2

        If debug = 1 Then Print_Int_array("Mul_Int_array p3", temp1, max)

        If debug = 1 Then
        End If

    End Sub
    ''' <summary>
    ''' Multiplies a signed limb array by one signed Int64 scalar p2, which may exceed pow; p1(i) *
    ''' p2 plus the running limb must fit in Int64. tem1 and tem2 are untyped and only hold the
    ''' saved values.
    ''' </summary>
    Sub Mul_C_Int_array(ByVal p1() As Int64, ByVal lp1 As Integer, ByVal p2 As Int64, ByVal out1() As Int64, ByRef lout1 As Integer)

        Dim q0 As Int64, min, max As Integer, temp1() As Int64 = New Int64(100) {}

        Dim temp, q1, q2, error1 As Int64, tem1, tem2

        Dim pflag As Integer, i As Integer
        Dim debug As Integer = 0

        pflag = 1 ' When pflag=1 the sign is positive, else negative

        tem1 = p1(lp1) : tem2 = p2

        If tem1 < 0 Then
            p1(lp1) = -p1(lp1)
            pflag = -1
        End If

        If tem2 < 0 Then
            p2 = -p2
            pflag = pflag * -1
        End If

        If debug = 1 Then Print_Int_array("Mul_C_Int_array p1", p1, lp1)

        max = 1
        For k As Integer = 1 To lp1 + 1 + 1
            temp1(k) = 0
        Next

        ' Example with pow = 10 and p2 = 25: limb 4 gives 100, leaving 0 at i and a carry of 10.
        ' Splitting at i + 1 leaves 0 there and adds 1 at i + 2, which is how a carry of pow or
        ' more is absorbed.
        For i = 1 To lp1
            min = i
            temp = p1(i) * p2
            temp1(min) = temp1(min) + temp
            temp = temp1(min)
            q1 = Int(temp / pow)
            q0 = q1 * pow
            error1 = temp - q0
            q2 = Int(temp / pow)
            temp1(min) = error1
            temp1(min + 1) = temp1(min + 1) + q2
            temp = temp1(min + 1)
            q1 = Int(temp / pow)
            q0 = q1 * pow
            error1 = temp - q0
            q2 = Int(temp / pow)
            temp1(min + 1) = error1
            temp1(min + 2) = temp1(min + 2) + q2

        Next

        ' The scan starts at lp1 + 2, the highest index a carry can reach.
        For i = lp1 + 1 + 1 To 1 Step -1
            If temp1(i) > 0 Then
                max = i
                Exit For
            End If
        Next

        For i = 0 To max
            out1(i) = temp1(i)
        Next
        lout1 = max

        If pflag < 1 Then
            out1(lout1) = out1(lout1) * -1
        End If

        ' p2 is ByVal, so only the restore of p1's top limb reaches the caller.
        p1(lp1) = tem1 : p2 = tem2

        If debug = 1 Then
            Print_Int_array("Mul_C_Int_array p3", temp1, max)
        End If
    End Sub

    ''' <summary>
    ''' Late-bound Object version: doubles limbs 1 to lp1 + 1, carrying into the next limb. It reads
    ''' p1(lp1 + 1), so that entry must hold 0 or a valid limb, and it writes p2(1..lp1+1) but never
    ''' p2(0).
    ''' </summary>
    Sub Mul_2_array(ByVal p1() As Object, ByVal lp1 As Object, ByVal p2() As Object, ByRef lp2 As Object)

        '  Multiply by 2, the entry is a vector, process the entire array assume it is normalized

        Dim min, max, temp1(ardim) As Object, q1, q2, error1
        Dim debug As Object

        debug = 0

        max = lp1

        For k As Object = 1 To lp1 + 1
            temp1(k) = 0
        Next

        For i As Object = 1 To lp1 + 1
            min = 0
            temp1(i) = temp1(i) + p1(i) * 2
            min = temp1(i)
            q1 = Int(min / pow)
            error1 = min - q1 * pow
            q2 = Int(min / pow)
            temp1(i) = error1
            temp1(i + 1) = temp1(i + 1) + q2
        Next

        max = 0
        ' lp2 becomes the highest index holding a positive limb, or 0 when none is positive.
        For i As Object = lp1 + 1 To 1 Step -1
            If temp1(i) > 0 And max = 0 Then
                max = i
            End If
            p2(i) = temp1(i)
        Next

        lp2 = max
        If debug = 1 Then Print_array("Mul 2 array " & Str(lp2) & " p2", p2, lp2)

    End Sub

    ''' <summary>
    ''' Same steps on Int64 arrays; min, max, q1, q2 and error1 are untyped, so the arithmetic on
    ''' them is late-bound.
    ''' </summary>
    Sub Mul_2_Int_array(ByVal p1() As Int64, ByVal lp1 As Integer, ByVal p2() As Int64, ByRef lp2 As Integer)

        '  Multiply by 2, the entry is a vector, process the entire array assume it is normalized

        Dim min, max As Object, temp1(ardim) As Int64, q1, q2, error1
        Dim debug As Object

        debug = 0

        max = lp1

        For i As Integer = 1 To lp1 + 1
            temp1(i) = 0
        Next

        For i As Integer = 1 To lp1 + 1
            min = 0
            temp1(i) = temp1(i) + p1(i) * 2
            min = temp1(i)
            q1 = Int(min / pow)
            error1 = min - q1 * pow
            q2 = Int(min / pow)
            temp1(i) = error1
            temp1(i + 1) = temp1(i + 1) + q2
        Next

        max = 0
        For i As Integer = lp1 + 1 To 1 Step -1
            If temp1(i) > 0 And max = 0 Then
                max = i
            End If
            p2(i) = temp1(i)
        Next

        lp2 = max
        If debug = 1 Then Print_Int_array("Mul 2 array " & Str(lp2) & " p2", p2, lp2)

    End Sub
#End Region

#Region "Subtraction"

    ''' <summary>
    ''' Works on a negated copy so p2 is never changed. Because the sign sits on the top limb,
    ''' negating p4(lp2) alone negates the whole number.
    ''' </summary>
    Sub Sub_array(ByVal p1() As Object, ByVal lp1 As Object, ByVal p2() As Object, ByVal lp2 As Object, ByVal p3() As Object, ByRef lp3 As Object)

        ' Negate the p2 and call Add Array and return result in p3 and lp3

        Dim p4(ardim) As Object, i As Integer

        Dim debug As Object

        debug = 0

        ' All ardim + 1 entries are copied, so p2 must have at least that many.
        For i = 0 To ardim
            p4(i) = p2(i)
        Next

        i = lp2

        p4(i) = p2(i) * -1

        If debug = 1 Then Print_array("Sub_array p1", p1, lp1)
        If debug = 1 Then Print_array("Sub_array p2", p4, i)

        Add_array(p1, lp1, p4, i, p3, lp3)

    End Sub

    ''' <summary>
    ''' Int64 form of Sub_array, handing the negated copy to Add_Int_array.
    ''' </summary>
    Sub Sub_Int_array(ByVal p1() As Int64, ByVal lp1 As Integer, ByVal p2() As Int64, ByVal lp2 As Integer, ByVal p3() As Int64, ByRef lp3 As Integer)

        ' Negate the p2 and call Add Array and return result in p3 and lp3

        Dim p4(ardim) As Int64, i As Integer

        Dim debug As Object

        debug = 0

        For i = 0 To ardim
            p4(i) = p2(i)
        Next

        i = lp2

        p4(i) = p2(i) * -1
        If debug = 1 Then Print_Int_array("Sub_array p1", p1, lp1)
        If debug = 1 Then Print_Int_array("Sub_array p2", p4, i)

        Add_Int_array(p1, lp1, p4, i, p3, lp3)

    End Sub

#End Region

#Region "Square_root"

    ' The next subroutine takes the square root of the array, assumes that the array is normalized(all the entries small than pow

    Sub Sqr_array(ByVal pin() As Object, ByVal lin As Object, ByVal out2() As Object, ByRef lout2 As Object, ByVal prest() As Object, ByRef lrest As Object)


        Dim min As Integer, max As Integer, temp1(ardim) As Object
        Dim temp2(ardim) As Object, temp_out(ardim) As Object
        Dim error_out(ardim) As Object, i As Integer, Lex As Object, Lex_tem As Object, cond As Object
        Dim cond4 As Object
        Dim j_sq As Integer, max_sq As Integer, min_rem As Integer
        Dim pflag As Object
        Dim debug As Integer = 0
        pflag = 1
        ' Lcs counts refinement passes; the loop stops at 10.
        Lcs = 0
        Lex = 0 : Lex_tem = 0

        cond4 = 0
        ' A lin-limb number has a root of ceil(lin / 2) limbs: lin = 3 gives Int(2.0) = 2 and lin
        ' = 4 gives Int(2.5) = 2.
        max = Int(lin / 2 + 0.5)

        For k As Integer = 0 To ardim
            temp_out(k) = 0 : temp1(k) = 0
        Next

        If debug = 1 Then Print_array("Sqr_array " & Str(Lcs) & " pin", pin, lin)
        If pflag = 1 Then
            If lin = 1 Then
                ' Lex scales the top limbs to full size and ignores those below the third. For lin
                ' = 1 the second term reads pin(0) scaled by pow ^ -1.
                Lex = pin(lin) * pow ^ (lin - 1) + pin(lin - 1) * pow ^ (lin - 2) ' May need extension for other cases
            Else
                Lex = pin(lin) * pow ^ (lin - 1) + pin(lin - 1) * pow ^ (lin - 2) + pin(lin - 2) * pow ^ (lin - 3)
            End If
            ' A zero estimate returns at once with a root and a remainder of 0 of length 1.
            If Lex = 0 Then
                error_out(1) = 0 : max_sq = 1 : prest(1) = 0 : lrest = 1
                out2(1) = 0 : lout2 = 1
                Exit Sub
            End If
            ' The Double root is split into limbs from the top. Dividing by pow ^ (max - 1) gives
            ' the top limb as the integer part, and each later pass pulls the next limb out of the
            ' fraction by multiplying by pow. With pow = 10 and pin holding 100 as 0, 0, 1, Lex =
            ' 100 and its root 10 gives temp_out(2) = 1 and temp_out(1) = 0.
            For i = 1 To max
                If i = 1 Then
                    Lex_tem = Sqrt(CDbl(Lex))
                    cond4 = Lex_tem / (pow ^ (max - 1))
                    temp_out(max) = Int(cond4)
                Else
                    cond4 = (cond4 - Int(cond4)) * pow
                    temp_out(max - i + 1) = Int(cond4)
                End If
            Next
            ' One is added to the lowest limb, so the 100 example starts from 11.
            temp_out(1) = temp_out(1) + 1
            If debug = 1 Then
            End If
        Else ' In this case pre-process the number
            Convert_Array_FP(pin, lin, Lex)
            Lex_tem = Sqrt(Lex)
            Convert_FP_Array(Lex_tem, temp_out, max)
            If debug = 1 Then Print_array("Sqr_array " & Str(Lcs) & " temp3 ", temp_out, max)

        End If

        If debug = 1 Then Print_array("Sqr_array " & Str(Lcs) & " rem1", temp_out, max)
        ' prest first holds pin minus the square of the starting estimate.
        Mul_array(temp_out, max, temp_out, max, temp1, min_rem)
        If debug = 1 Then Print_array("Sqr_array " & Str(Lcs) & " p5 ", temp1, min_rem)
        Sub_array(pin, lin, temp1, min_rem, prest, lrest)
        If debug = 1 Then Print_array("Sqr_array " & Str(Lcs) & " prest", prest, lrest)

        Do

            Lcs = Lcs + 1
            If debug = 1 Then Print_array("Sqr_array " & Str(Lcs) & " in ", pin, lin)
            If debug = 1 Then Print_array("Sqr_array " & Str(Lcs) & " rem1 ", temp_out, max)
            ' Each pass is a Newton step: pin divided by the estimate gives a quotient in temp2
            ' and a remainder in prest, the estimate is added to the quotient, and Div_2_array
            ' halves the sum into error_out. For 100 with pow = 10, the guess 11 gives quotient 9,
            ' sum 20 and new estimate 10.
            Div_array(pin, lin, temp_out, max, temp2, min, prest, lrest)
            If debug = 1 Then Print_array("Sqr_array " & Str(Lcs) & " quot ", temp2, min)
            If debug = 1 Then Print_array("Sqr_array " & Str(Lcs) & " rem ", prest, lrest)
            Add_array(temp_out, max, temp2, min, temp2, min)
            If debug = 1 Then Print_array("Sqr_array " & Str(Lcs) & " p6  ", temp2, min)
            Div_2_array(temp2, min, error_out, max_sq, prest, lrest)
            If debug = 1 Then Print_array("Sqr_array " & Str(Lcs) & " rem2  ", error_out, max_sq)
            ' The loop ends when Test_Abs_array returns 0 for the old and new estimates, or after
            ' 10 passes. The copy runs over the old length max, before max takes the new length
            ' max_sq.
            cond = Test_Abs_array(temp_out, max, error_out, max_sq)
            For j_sq = 0 To max
                temp_out(j_sq) = error_out(j_sq)
            Next
            max = max_sq
            If debug = 1 Then Print_array("Sqr_array " & Str(Lcs) & " cond " & Str(cond) & " rem1  ", temp_out, max)

        Loop Until cond = 0 Or Lcs = 10

        ' The remainder is rebuilt for the final estimate, and its sign is read from its top limb
        ' prest(lrest).
        Mul_array(temp_out, max, temp_out, max, temp1, min_rem)
        If debug = 1 Then Print_array("Sqr_array " & Str(Lcs) & " p5 ", temp1, min_rem)
        Sub_array(pin, lin, temp1, min_rem, prest, lrest)
        ' Passes that end on the larger of two alternating values leave the root one too large.
        If prest(lrest) < 0 Then
            ' The root is stepped down by one once and the remainder recomputed; no further check
            ' follows.
            Sub_array(temp_out, max, one, lone, temp_out, max)
            Mul_array(temp_out, max, temp_out, max, temp1, min_rem)
            Sub_array(pin, lin, temp1, min_rem, prest, lrest)
        End If
        If debug = 1 Then Print_array("Sqr_array " & Str(Lcs) & " prest", prest, lrest)

        ' Index 0 is copied too, so out2 needs at least max + 1 entries.
        For i = 0 To max
            out2(i) = temp_out(i)
        Next

        lout2 = max

    End Sub

#End Region

End Module
