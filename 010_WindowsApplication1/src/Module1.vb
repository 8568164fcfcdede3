Partial Module Module1
    Public digl As Integer
    Public global_trace As Integer

    ''' <summary>
    ''' Slot 0 is unused and groups start at index 1, the least significant.
    ''' </summary>
    Public one(0 To ardim), two(0 To ardim) As Object, lone, ltwo, amax As Integer
    Public ione(0 To ardim), itwo(0 To ardim) As Long
    Public GCD_array_test As Integer
    Public Geta_mod2_array_test As Integer
    Public Geta_mod2_Int_array_test As Integer
    Public Lcp As Integer
    Public Lcs As Integer

    Public Imask As String
    Public Sub Add_Abs_C_Int_array(ByVal in1() As Long, ByVal lin1 As Integer, ByVal in2 As Long, ByVal padd() As Long, ByRef dladd As Integer)
        'Corrected: 5/17/97
        'This program adds in1(1..lin1) and in2
        'It grows in length to at most lin+1
        Dim temp1, temp2, ldg As Object
        Dim i2(0 To ardim), ic(0 To ardim), k2 As Long
        Dim sw As Object = 0, isignit As Integer = 1
        Dim jcar As Object = 0
        Dim lc2, i As Object
        Dim j As Object
        ' Slot 0 is not used. The copy keeps in1 unchanged, since a ByVal array still shares its
        ' elements with the caller.
        For j2 = isignit To lin1
            i2(j2) = in1(j2)
        Next j2
        k2 = in2
        lc2 = lin1
        sw = 0
        If global_trace = 1 Then sw = 1
        If sw = 1 Then Print_Int_array("Add_C_array p1", i2, lc2)
        i = lc2
        ' Slot i+1 is cleared because the carry from the top group is written there. Lengths must
        ' therefore stay below ardim.
        For k = 1 To i + 1
            ic(k) = 0
        Next k
        For j = 1 To i

            If j = 1 Then
                ' in2 is added only into group 1, and both inputs enter as absolute values, so the
                ' result is always a magnitude.
                temp1 = Math.Abs(i2(j)) + Math.Abs(k2) + ic(j)
            Else
                temp1 = Math.Abs(i2(j)) + ic(j)
            End If

            ' temp1 is never negative here, so ldg is the carry into the next group and temp2 lies
            ' in 0..pow-1.
            ldg = Int(temp1 / pow)
            temp2 = temp1 - (ldg * pow)
            jcar = Int(temp1 / pow)
            ic(j) = temp2
            ic(j + 1) = ic(j + 1) + jcar
            If sw = 1 Then Print_Int_array("Add_C_array p3", ic, i + 1)
        Next j
        ' jcar now holds only the last group's carry, and the length grows only when that carry is
        ' nonzero.
        If jcar > 0 Then i = i + 1
        If sw = 1 Then Print_Int_array("Add_C_array p3", ic, i + 1)
        ' All slots 0..ardim are copied, so padd needs at least ardim+1 elements.
        For ichange = 0 To ardim
            padd(ichange) = ic(ichange)
        Next ichange
        dladd = i
    End Sub
    Public Sub Add_array(ByVal in1() As Object, ByVal lin1 As Object, ByVal in2() As Object, ByVal lin2 As Object, ByVal padd() As Object, ByRef dladd As Object)
        'Corrected: 5/17/97
        'This program adds in1(1..lin1) and in2(1..lin2) assuming that in1 and in2 are signed at
        '-9 and greater. it grows in length to at most max(lin1,lin2)+1
        '5/17/97 bug-fix
        Dim i2(0 To ardim), k2(0 To ardim), ic(0 To ardim), ldg As Object, ans1, ans2, jcar, k As Object, ldum, lc1, lc2, i, j2, i2sign, k2sign As Object
        Dim sw As Object = 0, isignit As Integer = 1
        For j2 = isignit To lin1
            i2(j2) = in1(j2)
        Next j2
        For j2 = isignit To lin2
            k2(j2) = in2(j2)
        Next j2
        lc1 = lin1
        lc2 = lin2
        sw = 0
        If global_trace = 1 Then sw = 1
        i2sign = 1
        k2sign = 1 'Default case
        ldum = 1
        If i2(lc1) < 0 Then i2sign = -1
        If k2(lc2) < 0 Then k2sign = -1
        ' Both negative: the loop adds the magnitudes, and ldum = -1 puts the minus sign back on
        ' the top group afterwards.
        If i2sign = -1 And k2sign = -1 Then i2sign = 1 : k2sign = 1 : ldum = -1 'Important: subtraction step none other than:-|a|-|b|')=-(|a|+|b|) and ldum compensates for the sign change
        If i2sign = -1 And k2sign = 1 And Test_Abs_array(i2, lc1, k2, lc2) = 1 Then i2sign = 1 : k2sign = -1 : ldum = -1 'Important: subtraction step none other than:-|a|+|b|<0
        If i2sign = 1 And k2sign = -1 And Test_Abs_array(i2, lc1, k2, lc2) = -1 Then i2sign = -1 : k2sign = 1 : ldum = -1 'Important: subtraction step none other than:|a|-|b|<0
        If sw = 1 Then Print_array("Add_array p1", i2, lc1) 'works
        If sw = 1 Then Print_array("Add_array p2", k2, lc2 + 1) 'works 
        i = lc1
        If lc2 > i Then i = lc2
        For k = 1 To i + 1 'Initialization of ic
            ic(k) = 0
        Next k
        For j2 = 1 To i
            ' Each group is taken as its absolute value, so only the top group's sign counts.
            ' Lower groups must be stored unsigned.
            jcar = (i2sign * Math.Abs(i2(j2))) + (k2sign * Math.Abs(k2(j2))) + ic(j2)
            ' Int rounds down, so a negative jcar borrows from the next group. With pow = 10, jcar
            ' = -3 gives ans1 = 7 and ans2 = -1, while jcar = 13 gives ans1 = 3 and ans2 = 1.
            ldg = Int(jcar / pow)
            ans1 = jcar - (ldg * pow)
            ans2 = Int(jcar / pow)
            ic(j2) = ans1 : 'Correction of ic.
            ic(j2 + 1) = ic(j2 + 1) + ans2
            If sw = 1 Then Print_array("Add_array p3", ic, i + 1)
        Next j2
        ' This sets the length to the highest positive group. If every group is zero, the
        ' length is 1.
        For k = i + 1 To 1 Step -1
            If ic(k) > 0 Then i = k : Exit For
        Next k
        If k = 0 Then i = 1
        ' The sign is carried only by the top group.
        ic(i) = Math.Abs(ic(i)) * ldum : 'Compensation for the subtraction sign change
        If sw = 1 Then Print_array("Add_array p3", ic, i + 1)
        For ichange = 0 To ardim
            padd(ichange) = ic(ichange)
        Next ichange
        dladd = i
    End Sub
    Public Sub Add_Int_array(ByVal in1() As Long, ByVal lin1 As Integer, ByVal in2() As Long, ByVal lin2 As Integer, ByVal padd() As Long, ByRef dladd As Integer)
        'This program adds in1(1..lin1) and in2(1..lin2) assuming that both in1 and in2 are signed at
        '-9 and greater. it grows in length to at most max(lin1,lin2)+1
        '5/17/97 bug-fix
        Dim i2(0 To ardim), k2(0 To ardim), ic(0 To ardim) As Long, ldg, ans1, ans2, jcar, k, ldum, lc1, lc2, i, j2, i2sign, k2sign As Object
        Dim sw As Object = 0, isignit As Integer = 1
        For j1 = isignit To lin1
            i2(j1) = in1(j1)
        Next j1
        For j1 = isignit To lin2
            k2(j1) = in2(j1)
        Next j1
        lc1 = lin1
        lc2 = lin2
        sw = 0
        If global_trace = 1 Then sw = 1
        i2sign = 1
        k2sign = 1 'Default case
        ldum = 1
        If i2(lc1) < 0 Then i2sign = -1
        If k2(lc2) < 0 Then k2sign = -1
        If i2sign = -1 And k2sign = -1 Then i2sign = 1 : k2sign = 1 : ldum = -1 'Important: subtraction step none other than:-|a|-|b|')=-(|a|+|b|) and ldum compensates for the sign change
        If i2sign = -1 And k2sign = 1 And Test_Abs_Int_array(i2, lc1, k2, lc2) = 1 Then i2sign = 1 : k2sign = -1 : ldum = -1 'Important: subtraction step none other than:-|a|+|b|<0
        If i2sign = 1 And k2sign = -1 And Test_Abs_Int_array(i2, lc1, k2, lc2) = -1 Then i2sign = -1 : k2sign = 1 : ldum = -1 'Important: subtraction step none other than:|a|-|b|<0
        If sw = 1 Then Print_Int_array("Add_Int_array p1", i2, lc1)
        If sw = 1 Then Print_Int_array("Add_Int_array p2", k2, lc2 + 1)
        i = lc1
        If lc2 > i Then i = lc2
        For k = 1 To i + 1 'Initialization of ic
            ic(k) = 0
        Next k
        For j2 = 1 To i
            jcar = (i2sign * Math.Abs(i2(j2))) + (k2sign * Math.Abs(k2(j2))) + ic(j2)
            ldg = Int(jcar / pow)
            ans1 = jcar - (ldg * pow)
            ans2 = Int(jcar / pow)
            ic(j2) = ans1 : 'Correction of ic.
            ic(j2 + 1) = ic(j2 + 1) + ans2
            If sw = 1 Then Print_Int_array("Add_Int_array p3", ic, i + 1)
        Next j2
        For k = i + 1 To 1 Step -1
            If ic(k) > 0 Then i = k : Exit For
        Next k
        If k = 0 Then i = 1
        ic(i) = Math.Abs(ic(i)) * ldum : 'Compensation for the subtraction sign change
        If sw = 1 Then Print_Int_array("Add_Int_array p3", ic, i + 1)
        For ichange = 0 To ardim
            padd(ichange) = ic(ichange)
        Next ichange
        dladd = i
    End Sub
End Module
