' Adds signed multi-digit numbers stored as digit arrays in base pow, with the least significant
' digit at index 1 and the sign carried on the top digit. Each routine copies its inputs and turns
' the sign combination into two column multipliers and a result sign. It then runs a floor-based
' carry and borrow pass over the columns, trims the length and puts the sign back on the top
' digit. The digits go to the caller's padd array from index 0 to ardim, and the length goes to
' dladd.
Partial Module Module1

    ''' <summary>
    ''' Adds two Object-typed digit arrays. The column pass works on magnitudes, and the sign is
    ''' reapplied only at the end.
    ''' </summary>
    Public Sub Add_array(ByVal in1() As Object, ByVal lin1 As Object, ByVal in2() As Object, ByVal lin2 As Object, ByVal padd() As Object, ByRef dladd As Object)
        'Returns polynomial padd[1..dladd] which is sum of polynomials in1[1..lin1] and in2[1..lin2]
        Dim a, b, d As Object
        ' Each work array holds indices 0 to 100, so the input lengths plus one carry column must
        ' fit within that range.
        Dim in1_cpy(100), in2_cpy(100), add_cpy(100), carry, tmp1, tmp2, sgn1, sgn2, sgnc, p, q, r, s As Object
        Dim k As Integer
        Dim trc

        For p = 1 To lin1
            in1_cpy(p) = in1(p)
        Next
        For q = 1 To lin2
            in2_cpy(q) = in2(q)
        Next
        a = lin1
        b = lin2
        trc = 0
        If global_trace = 1 Then trc = 1
        sgn1 = 1
        sgn2 = 1
        sgnc = 1

        ' Only the top digit is tested, because it is the only digit that carries the sign.
        If in1_cpy(a) < 0 Then sgn1 = -1
        If in2_cpy(b) < 0 Then sgn2 = -1

        ' Two negatives become a sum of magnitudes with a negative result.
        If (sgn1 = -1 And sgn2 = -1) Then
            sgn1 = 1
            sgn2 = 1
            sgnc = -1
        End If
        ' When the signs differ, the Test_Abs_array result decides the swap. The operand given the
        ' -1 multiplier is subtracted, and sgnc marks the result negative.
        If (sgn1 = -1 And sgn2 = 1 And Test_Abs_array(in1_cpy, a, in2_cpy, b) = 1) Then
            sgn1 = 1
            sgn2 = -1
            sgnc = -1
        End If
        If (sgn1 = 1 And sgn2 = -1 And Test_Abs_array(in1_cpy, a, in2_cpy, b) = -1) Then
            sgn1 = -1
            sgn2 = 1
            sgnc = -1
        End If
        If trc = 1 Then Print_array("Add_array p1", in1_cpy, a)
        If trc = 1 Then Print_array("Add_array p2", in2_cpy, b + 1)
        ' The loop runs over the longer operand's length. Slots past the shorter operand's length
        ' are 0 in the copy.
        carry = a
        If b > carry Then carry = b
        ' Clears the extra column at carry+1 so it can receive the last carry.
        For s = 1 To carry + 1 : add_cpy(s) = 0 : Next

        For r = 1 To carry
            ' This column's value is the signed magnitudes plus any carry or borrow already placed
            ' here by the previous column.
            tmp1 = sgn1 * Math.Abs(in1_cpy(r)) + sgn2 * Math.Abs(in2_cpy(r)) + add_cpy(r)
            ' Int rounds toward minus infinity, so a negative column borrows. For example, with
            ' pow=10 and tmp1=-3, tmp2=-1 and the digit d=7, and -1 is passed upward.
            tmp2 = Int(tmp1 / pow)
            d = tmp1 - tmp2 * pow
            p = Int(tmp1 / pow)
            add_cpy(r) = d
            ' The quotient, whether positive or negative, is added into the next column as carry
            ' or borrow.
            add_cpy(r + 1) = add_cpy(r + 1) + p
            If trc = 1 Then Print_array("Add_array p3", add_cpy, carry + 1)
        Next
        ' Trim to the highest positive digit; if none is positive, the length is 1.
        For s = carry + 1 To 1 Step -1
            If add_cpy(s) > 0 Then
                carry = s
                Exit For
            End If
        Next s
        ' If no digit is positive, the loop ends with s at 0. The result is then a single digit.
        If s = 0 Then carry = 1
        ' The sign is stored on the top digit only. A zero result stays 0 whatever sgnc is.
        add_cpy(carry) = Math.Abs(add_cpy(carry)) * sgnc
        If trc = 1 Then Print_array("Add_array p3", add_cpy, carry + 1)

        ' Index 0 is copied too, and add_cpy(0) is never set, so it stays at its default.
        For k = 0 To ardim
            padd(k) = add_cpy(k)
        Next
        dladd = carry
    End Sub
    ''' <summary>
    ''' Adds a single number to a digit array. The number enters only column 1, and any excess moves
    ''' up through the carry pass.
    ''' </summary>
    Public Sub Add_C_Int_array(ByVal in1() As Long, ByVal lin1 As Integer, ByVal in2 As Long, ByVal padd() As Long, ByRef dladd As Integer)
        'Returns polynomial padd[1..dladd] which is sum of polynomial in1[1..lin1] and the number in2
        Dim a, c, d As Integer
        Dim in1_cpy(100) As Long
        Dim in2_cpy As Long
        Dim add_cpy(100) As Long
        Dim carry, tmp1, sgn1, sgn2, sgnc, r, s As Object
        Dim tmp2 As Integer
        Dim k As Integer
        Dim trc

        For k = 1 To lin1 : in1_cpy(k) = in1(k) : Next
        tmp2 = 0
        in2_cpy = in2
        a = lin1
        trc = 0
        If global_trace = 1 Then trc = 1
        sgn1 = 1
        sgn2 = 1
        sgnc = 1

        If in1_cpy(a) < 0 Then sgn1 = -1
        ' The scalar's own sign plays the role of the second operand's top-digit sign.
        If in2_cpy < 0 Then sgn2 = -1

        If (sgn1 = -1 And sgn2 = -1) Then
            sgn1 = 1
            sgn2 = 1
            sgnc = -1
        End If
        If (sgn1 = -1 And sgn2 = 1 And Test_Abs_C_Int_array(in1_cpy, a, in2_cpy) = 1) Then
            sgn1 = 1
            sgn2 = -1
            sgnc = -1
        End If
        If (sgn1 = 1 And sgn2 = -1 And Test_Abs_C_Int_array(in1_cpy, a, in2_cpy) = -1) Then
            sgn1 = -1
            sgn2 = 1
            sgnc = -1
        End If
        If trc = 1 Then Print_Int_array("Add_C_Int_array p1", in1_cpy, a)
        ' The result starts at in1's length. It grows only if the final column produces a carry.
        carry = a


        For s = 1 To carry + 1 : add_cpy(s) = 0 : Next

        For r = 1 To carry
            If r = 1 Then
                ' Column 1 is the only place the scalar is added. Columns after it receive only
                ' in1's digit and the incoming carry or borrow.
                c = sgn1 * Math.Abs(in1_cpy(r)) + sgn2 * Math.Abs(in2_cpy) + add_cpy(r)
            Else
                c = sgn1 * Math.Abs(in1_cpy(r)) + add_cpy(r)
            End If
            ' The same floor division as in Add_array. For example, with pow=10 and c=12, the
            ' digit is 2 and 1 is carried.
            tmp1 = Int((c) / pow)
            d = (c - tmp1 * pow)
            tmp2 = Int((c) / pow)
            add_cpy(r) = d
            add_cpy(r + 1) = add_cpy(r + 1) + tmp2
            If trc = 1 Then Print_Int_array("Add_C_Int_array p3", add_cpy, carry + 1)
        Next

        ' Only the last column's carry can lengthen the result, by one digit; a borrow can empty
        ' the top digit, which is then trimmed.
        If tmp2 > 0 Then carry = carry + 1
        If carry > 1 And add_cpy(carry) = 0 Then carry = carry - 1
        ' The sign goes on the top digit, as in the other adders.
        add_cpy(carry) = Math.Abs(add_cpy(carry)) * sgnc
        If trc = 1 Then Print_Int_array("Add_C_Int_array p3", add_cpy, carry + 1)

        For k = 0 To ardim
            padd(k) = add_cpy(k)
        Next
        dladd = carry
    End Sub
    ''' <summary>
    ''' Works the same way as Add_array, but on Long arrays and with tracing through
    ''' Print_Int_array.
    ''' </summary>
    Public Sub Add_Int_array(ByVal in1() As Long, ByVal lin1 As Integer, ByVal in2() As Long, ByVal lin2 As Integer, ByVal padd() As Long, ByRef dladd As Integer)
        'Returns polynomial padd[1..dladd] which is sum of polynomials in1[1..lin1] and in2[1..lin2]
        Dim a, b, c, d As Object
        Dim in1_cpy(100) As Long
        Dim in2_cpy(100) As Long
        Dim add_cpy(100) As Long
        Dim carry, tmp1, tmp2, sgn1, sgn2, sgnc, r, s As Object
        Dim k As Integer
        Dim trc

        For k = 1 To lin1 : in1_cpy(k) = in1(k) : Next
        For k = 1 To lin2 : in2_cpy(k) = in2(k) : Next
        a = lin1
        b = lin2
        trc = 0
        If global_trace = 1 Then trc = 1
        sgn1 = 1
        sgn2 = 1
        sgnc = 1

        If in1_cpy(a) < 0 Then sgn1 = -1
        If in2_cpy(b) < 0 Then sgn2 = -1

        If (sgn1 = -1 And sgn2 = -1) Then
            sgn1 = 1
            sgn2 = 1
            sgnc = -1
        End If
        If (sgn1 = -1 And sgn2 = 1 And Test_Abs_Int_array(in1_cpy, a, in2_cpy, b) = 1) Then
            sgn1 = 1
            sgn2 = -1
            sgnc = -1
        End If
        If (sgn1 = 1 And sgn2 = -1 And Test_Abs_Int_array(in1_cpy, a, in2_cpy, b) = -1) Then
            sgn1 = -1
            sgn2 = 1
            sgnc = -1
        End If
        If trc = 1 Then Print_Int_array("Add_array p1", in1_cpy, a)
        If trc = 1 Then Print_Int_array("Add_array p2", in2_cpy, b + 1)
        carry = a
        If b > carry Then carry = b
        For s = 1 To carry + 1 : add_cpy(s) = 0 : Next

        ' A floor-based carry pass. For example, with pow=10, 5+8 leaves 3 and carries 1 to the
        ' next column.
        For r = 1 To carry
            c = sgn1 * Math.Abs(in1_cpy(r)) + sgn2 * Math.Abs(in2_cpy(r)) + add_cpy(r)
            tmp1 = Int(c / pow)
            d = c - tmp1 * pow
            tmp2 = Int(c / pow)
            add_cpy(r) = d
            add_cpy(r + 1) = add_cpy(r + 1) + tmp2
            If trc = 1 Then Print_Int_array("Add_array p3", add_cpy, carry + 1)
        Next
        ' Scans downward from carry+1 for the highest positive digit. This drops leading zeros
        ' left by borrows.
        For s = carry + 1 To 1 Step -1
            If add_cpy(s) > 0 Then
                carry = s
                Exit For
            End If
        Next s
        If s = 0 Then carry = 1
        ' The sign is reattached to the top digit only.
        add_cpy(carry) = Math.Abs(add_cpy(carry)) * sgnc
        If trc = 1 Then Print_Int_array("Add_array p3", add_cpy, carry + 1)

        ' Writes into the caller's array from index 0 to ardim. dladd then tells the caller how
        ' many of those digits are used.
        For k = 0 To ardim
            padd(k) = add_cpy(k)
        Next
        dladd = carry
    End Sub
End Module
