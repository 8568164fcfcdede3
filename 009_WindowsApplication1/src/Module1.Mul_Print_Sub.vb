Partial Module Module1
    Sub Mul_array_old(ByVal p1() As Object, ByVal lp1 As Object, ByVal _
     p2() As Object, ByVal lp2 As Object, ByVal out1() As Object, ByRef lout1 As Object)

        Dim rpt1 As Integer
        Dim rptlast As Integer
        Dim product As Object
        ' The carry into column rpt1 + 2 reaches index lp1 + lp2 + 1, so that sum must not exceed
        ' ardim or d2 is indexed past its end.
        Dim d2(ardim) As Object
        Dim dummy As Object
        Dim prodlow As Object
        Dim prodhigh As Object
        Dim debug As Object = 0
        Dim j As Object
        Dim k3 As Object = 1
        Dim sgp1 As Object
        Dim sgp2 As Object
        Dim i1 As Object
        Dim i2 As Object

        ' The sign is kept on the top block only. Arrays are shared with the caller even when
        ' passed ByVal, so negating the top block here changes the caller's array until it is put
        ' back at the end of this routine.
        sgp1 = p1(lp1)
        sgp2 = p2(lp2)
        If sgp1 < 0 Then
            p1(lp1) = -p1(lp1)
            k3 = -1
        End If
        If sgp2 < 0 Then
            p2(lp2) = Math.Abs(p2(lp2))
            k3 = k3 * -1
        End If
        If debug = 1 Then Print_array("Mul p1", p1, lp1)
        If debug = 1 Then Print_array("Mul p2", p2, lp2)
        rptlast = 1
        ' initialize product array
        For i1 = 1 To lp1 + lp2 + 1
            d2(i1) = 0
        Next
        ' loop thru array digits to be multiplied starting from right end
        ' finding required sub-products
        For i1 = 1 To lp1
            For i2 = 1 To lp2
                ' Start in the rptlast column
                rpt1 = i1 + i2 - 1
                product = p1(i1) * p2(i2)
                ' then add to the accumulated array in the rptlast column
                d2(rpt1) = d2(rpt1) + product
                ' now we must propagate all the carries to the left
                product = d2(rpt1)
                ' This splits the column into a block below pow and a carry. For example, with pow
                ' = 1000 a column of 2345 keeps 345 and carries 2 into the next column. That
                ' column is then split again so it also stays below pow.
                dummy = Int(product / pow)
                prodlow = product - dummy * pow
                prodhigh = Int(product / pow)
                d2(rpt1) = prodlow
                d2(rpt1 + 1) = d2(rpt1 + 1) + prodhigh
                ' now there may be a carry from the rptlast propogation
                product = d2(rpt1 + 1)
                dummy = Int(product / pow)
                prodlow = product - dummy * pow
                prodhigh = Int(product / pow)
                d2(rpt1 + 1) = prodlow
                d2(rpt1 + 2) = d2(rpt1 + 2) + prodhigh
            Next
        Next
        ' find rptlast digit of product
        For j = lp1 + lp2 + 1 To 1 Step -1
            ' If every block is zero the length stays 1. A zero product then has one block, and
            ' negating it has no effect.
            If d2(j) > 0 Then
                rptlast = j
                Exit For
            End If
        Next
        'replace the d2 digits into the returned output array
        For rpt1 = 0 To rptlast
            out1(rpt1) = d2(rpt1)
        Next
        lout1 = rptlast
        ' set correct sign of product
        If k3 < 1 Then out1(lout1) = out1(lout1) * -1

        ' reset the sign of the arrays being multiplied
        p1(lp1) = sgp1
        ' The signs are put back after the result is copied, so out1 must not be the same array as
        ' p1 or p2, or this would overwrite the result's top block.
        p2(lp2) = sgp2
        If debug = 1 Then Print_array("Mul p3", d2, rptlast)
        If debug = 1 Then

        End If
    End Sub

    Sub Mul_IntS_array(ByVal p1() As Long, ByVal lp1 As Integer, ByVal _
        p2() As Long, ByVal lp2 As Integer, ByVal out1() As Long, ByRef lout1 As Integer)
        ' Same as Mul_array except passed arrays are Integers i.e. Int64

        Dim rpt1 As Integer
        Dim rptlast As Integer
        Dim product As Object
        ' Same bound as before: lp1 + lp2 + 1 must stay within ardim.
        Dim d2(ardim) As Long
        Dim dummy As Object
        Dim debug As Integer = 0
        Dim prodlow As Object
        Dim prodhigh As Object
        Dim j As Integer
        Dim k3 As Integer
        Dim sgp1 As Object
        Dim sgp2 As Object
        Dim i1 As Integer
        Dim i2 As Integer
        Imask = ""

        sgp1 = p1(lp1)
        sgp2 = p2(lp2)
        k3 = 1
        If sgp1 < 0 Then
            p1(lp1) = -p1(lp1)
            k3 = -1
        End If
        If sgp2 < 0 Then
            p2(lp2) = Math.Abs(p2(lp2))
            k3 = k3 * -1
        End If
        If debug = 1 Then Print_Int_array("Mul p1", p1, lp1)
        If debug = 1 Then Print_Int_array("Mul p2", p2, lp2)
        rptlast = 1
        ' initialize product array
        For i1 = 1 To lp1 + lp2 + 1
            d2(i1) = 0
        Next
        ' loop thru array digits to be multiplied starting from right end
        ' finding required sub-products
        For i1 = 1 To lp1
            For i2 = 1 To lp2
                ' Start in the rptlast column
                rpt1 = i1 + i2 - 1
                product = p1(i1) * p2(i2)
                ' then add to the accumulated array in the rptlast column
                d2(rpt1) = d2(rpt1) + product
                ' now we must propagate all the carries to the left
                product = d2(rpt1)

                dummy = Int(product / pow)
                prodlow = product - dummy * pow
                prodhigh = Int(product / pow)
                d2(rpt1) = prodlow
                d2(rpt1 + 1) = d2(rpt1 + 1) + prodhigh
                ' now there may be a carry from the rptlast propogation
                product = d2(rpt1 + 1)
                dummy = Int(product / pow)
                prodlow = product - dummy * pow
                prodhigh = Int(product / pow)
                d2(rpt1 + 1) = prodlow
                d2(rpt1 + 2) = d2(rpt1 + 2) + prodhigh
            Next
        Next
        ' find rptlast digit of product
        For j = lp1 + lp2 + 1 To 1 Step -1
            If d2(j) > 0 Then
                rptlast = j
                Exit For
            End If
        Next
        'replace the d2 digits into the returned output array
        For rpt1 = 0 To rptlast
            out1(rpt1) = d2(rpt1)
        Next
        lout1 = rptlast
        ' set correct sign of product
        If k3 < 1 Then out1(lout1) = out1(lout1) * -1

        ' reset the sign of the arrays being multiplied
        p1(lp1) = sgp1
        ' As in Mul_array_old, the signs are put back after the copy, so out1 must not share
        ' storage with p1 or p2.
        p2(lp2) = sgp2
        If debug = 1 Then Print_Int_array("Mul p3", d2, rptlast)
        If debug = 1 Then

        End If
    End Sub
    Sub Mul_Int_array(ByVal in1() As Long, ByVal lin1 As Integer, ByVal _
     in2() As Long, ByVal lin2 As Integer, ByVal out1() As Long, ByRef lout1 As Integer)
        Dim rpt2 As Integer
        Dim shift As Integer
        Dim product As Long
        ' The carry into column shift + 2 reaches lin1 + lin2 + 1, which must not exceed ardim.
        Dim d2(ardim) As Long
        Dim debug As Integer = 0
        Dim prodlow As Long
        Dim prodhigh As Long
        Dim k3 As Integer
        Dim sgn1 As Long
        Dim sgn2 As Long
        Dim i1 As Integer
        Dim i2 As Integer
        k3 = 1
        Imask = "i"
        sgn1 = in1(lin1)
        sgn2 = in2(lin2)
        If sgn1 < 0 Then
            in1(lin1) = -in1(lin1)
            k3 = -1
        End If
        If sgn2 < 0 Then
            in2(lin2) = Math.Abs(in2(lin2))
            k3 = k3 * -1
        End If
        If debug = 1 Then Print_Int_array("Mul_IInt_array in1", in1, lin1)
        If debug = 1 Then Print_Int_array("Mul_IInt_array in2", in2, lin2)
        rpt2 = lin1 + lin2
        ' initialize product array
        For i1 = 1 To rpt2
            d2(i1) = 0
        Next
        ' loop thru array digits to be multiplied starting from right end
        ' finding required sub-products
        For i1 = 1 To lin1
            For i2 = 1 To lin2
                shift = i1 + i2 - 1
                ' Each block product plus what the column already holds must fit in a Long, so pow
                ' must be small enough that roughly pow squared still fits.
                product = in1(i1) * in2(i2) + d2(shift)
                prodhigh = Int(product / pow)
                prodlow = product - prodhigh * pow
                d2(shift) = prodlow

                product = d2(shift + 1) + prodhigh
                prodhigh = Int(product / pow)
                prodlow = product - prodhigh * pow
                d2(shift + 1) = prodlow
                d2(shift + 2) = d2(shift + 2) + prodhigh
            Next
        Next
        ' Blocks of lengths lin1 and lin2 give at most lin1 + lin2 blocks, for example 2 and 3
        ' give 5. Leading zero blocks are trimmed, down to length 1 for a zero input.
        Do While rpt2 > 1 And d2(rpt2) = 0
            rpt2 = rpt2 - 1
        Loop

        ' The sign goes on the top block after trimming, so it sits on the same block the returned
        ' length points to.
        If k3 < 1 Then d2(rpt2) = d2(rpt2) * -1

        ' reset the sign of the arrays being multiplied
        in1(lin1) = sgn1
        ' The inputs are put back before the result is copied, so here out1 may be the same array
        ' as in1 or in2.
        in2(lin2) = sgn2
        'replace the d2 digits into the returned output array
        For i1 = 0 To rpt2
            out1(i1) = d2(i1)
        Next
        lout1 = rpt2
        If debug = 1 Then Print_Int_array("Mul_IInt_array out1", out1, lout1)

        If debug = 1 Then

        End If
    End Sub
    Sub Mul_Int_array_old(ByVal p1() As Long, ByVal lp1 As Integer, ByVal _
     p2() As Long, ByVal lp2 As Integer, ByVal out1() As Long, ByRef lout1 As Integer)
        Dim rpt1 As Integer
        Dim rptlast As Integer
        Dim product As Long
        Dim d2(ardim) As Long
        Dim dummy As Long
        Dim debug As Integer = 0
        Dim prodlow As Long
        Dim prodhigh As Long
        Dim j As Integer
        Dim k3 As Integer
        Dim sgn1 As Long
        Dim sgn2 As Long
        Dim i1 As Integer
        Dim i2 As Integer
        Imask = "i"

        k3 = 1
        sgn1 = p1(lp1)
        sgn2 = p2(lp2)
        If sgn1 < 0 Then
            p1(lp1) = -p1(lp1)
            k3 = -1
        End If
        If sgn2 < 0 Then
            p2(lp2) = Math.Abs(p2(lp2))
            k3 = k3 * -1
        End If
        If debug = 1 Then Print_Int_array("Mul_Int_array p1", p1, lp1)
        If debug = 1 Then Print_Int_array("Mul_Int_array p2", p2, lp2)
        rptlast = 1
        ' initialize product array
        For i1 = 1 To lp1 + lp2 + 1
            d2(i1) = 0
        Next
        ' loop thru array digits to be multiplied starting from right end
        ' finding required sub-products
        For i1 = 1 To lp1
            For i2 = 1 To lp2
                ' Start in the rptlast column
                rpt1 = i1 + i2 - 1
                'What is the greatest product allowed 9 x 10 to power 8
                product = p1(i1) * p2(i2) + d2(rpt1)


                ' dummy is the carry. The block kept is product minus dummy times pow, which is
                ' always below pow for a non-negative product.
                dummy = Int(product / pow)
                prodhigh = dummy * pow
                prodlow = product - prodhigh ' leaves fractional part of product
                d2(rpt1) = prodlow
                product = d2(rpt1 + 1) + dummy
                dummy = Int(product / pow)
                prodhigh = dummy * pow
                prodlow = product - prodhigh ' leaves fractional part of product
                d2(rpt1 + 1) = prodlow
                d2(rpt1 + 2) = d2(rpt1 + 2) + dummy
            Next

        Next
        ' find rptlast digit of product
        For j = lp1 + lp2 + 1 To 1 Step -1
            If d2(j) > 0 Then
                rptlast = j
                Exit For
            End If
        Next
        'replace the d2 digits into the returned output array
        For rpt1 = 0 To rptlast
            out1(rpt1) = d2(rpt1)
        Next
        lout1 = rptlast
        ' set correct sign of product
        If k3 < 1 Then out1(lout1) = out1(lout1) * -1

        ' reset the sign of the arrays being multiplied
        p1(lp1) = sgn1
        p2(lp2) = sgn2
        If debug = 1 Then Print_Int_array("Mul_Int_array p3", d2, rptlast)
        If debug = 1 Then

        End If
    End Sub

    Sub Print_array(ByVal a As Object, ByVal p1() As Object, ByVal lp1 As Object)
        ' This clears block 0 of the caller's array, because the array is shared with the caller.
        p1(0) = 0
        Dim rptr As Object
        Dim out As String = a + " "
        rptr = 0
        ' Leading zero blocks are skipped. Once a nonzero block is found, every lower block is
        ' included, zeros as well.
        For i1 = lp1 To 0 Step -1
            If p1(i1) <> 0 Or rptr = 1 Then
                rptr = 1

                out = out + Str(i1) + Str(p1(i1))
            End If
        Next
    End Sub
    Sub Print_Int_array(ByVal a As String, ByVal p1() As Long, ByVal lp1 As Integer)
        Dim str1 As String
        Dim rptr As Object
        Dim out As String = a + " "
        rptr = 0
        For i1 = lp1 To 0 Step -1
            If p1(i1) <> 0 Or rptr = 1 Then
                rptr = 1
                str1 = Str(p1(i1))

                out = out + Str(i1) + str1
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns the exponent of the smallest power of two above n, but never less than 10. For n =
    ''' 5000 it returns 13 (8192), and for any n below 1024 it returns 10.
    ''' </summary>
    Function Testpower(ByVal n) As Object
        Dim k As Object
        Dim prod As Object
        k = 9 : prod = 2 ^ k

        Do
            k = k + 1
            prod = prod * 2
        Loop While prod <= n
        Return (k)
    End Function
    Sub Sub_array(ByVal p1() As Object, ByVal lp1 As Object, ByVal p2() As Object, ByVal _
     lp2 As Object, ByVal p3() As Object, ByRef lp3 As Object)
        ' Subtracts arrays
        'p1 - p2
        Dim i1 As Integer
        Dim p2temp(ardim) As Object
        Dim debug As Object = 0

        ' This copies all ardim + 1 blocks, so p2 must have at least that many. The negation is
        ' made on the copy, which leaves p2 unchanged.
        For i1 = 0 To ardim : p2temp(i1) = p2(i1) : Next
        i1 = lp2
        p2temp(i1) = p2(i1) * -1

        If debug = 1 Then Print_array("Sub_array p1", p1, lp1)
        If debug = 1 Then Print_array("Sub_array p2", p2temp, i1)
        ' p1 - p2 is computed as p1 plus a copy of p2 whose top-block sign is flipped. The length
        ' lp2 is unchanged.
        Add_array(p1, lp1, p2temp, i1, p3, lp3)
    End Sub
    Sub Sub_Int_array(ByVal p1() As Long, ByVal lp1 As Integer, ByVal p2() As Long, ByVal _
     lp2 As Integer, ByVal p3() As Long, ByRef lp3 As Integer)
        ' p1 - p2

        Dim i1 As Integer
        Dim p2temp(ardim) As Long
        Dim debug As Object = 0

        ' p2 must hold at least ardim + 1 blocks, and only the copy is negated.
        For i1 = 0 To ardim : p2temp(i1) = p2(i1) : Next
        i1 = lp2
        p2temp(i1) = p2(i1) * -1

        If debug = 1 Then Print_Int_array("Sub_array p1", p1, lp1)
        If debug = 1 Then Print_Int_array("Sub_array p2", p2temp, i1)
        Add_Int_array(p1, lp1, p2temp, i1, p3, lp3)
    End Sub
End Module
