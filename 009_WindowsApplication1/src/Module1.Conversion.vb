' Converts numbers between decimal strings, Doubles and multi-element arrays in which each element
' from index 1 upward holds digl decimal digits, least significant first, with the sign carried on
' the highest element. Each conversion has an Object form and an Int64 form with the same steps.
' Convert_FP_Array and Convert_FP_Int_Array turn a Double into a zero-padded digit string and pass
' it to Asci_array or Asci_Int_array, while the Convert_*_FP routines fold an array back into a
' Double using pow. All of them read the module-level digl and pow, so those must be set before
' any call, and callers supply output arrays large enough for the result. DisplayForm2 copies one
' result row into the text boxes on Form2.
Imports System.Math

Partial Module Module1

    ''' <summary>
    ''' The l argument is ignored because it is recomputed from ain. out needs at least lout+1
    ''' slots, and k limits the result to 100 elements. ierr is only ever set to 1, so the caller
    ''' must clear it first.
    ''' </summary>
    Public Sub Asci_array(ByVal ain As Object, ByVal l As Object, ByVal out As Object(), ByRef lout As Object, ByRef ierr As Object)
        'INPUT PARAMETERS String ain, Integer l,long nmax
        'OUTPUT PARAMETERS: long out(), Integer lout,ierr
        'Convert character string to unlimited precision array 
        'must be GLOBAL " t10=10^digl, digl divides nmax number of decimals per elemen,ierr >0 if error"
        Dim i, orign As Integer
        Dim sa As String
        Dim it As Long
        Dim k(100) As Object

        Dim z As String
        Dim sign As Integer
        z = "              "
        Dim printd As Integer

        printd = 0
        sa = LTrim(ain)
        l = Len(sa) 'length of ain 
        k(0) = 0
        sign = 1
        ' A leading minus is removed here and applied later to the top element only, so the lower
        ' elements always stay non-negative.
        If Mid(sa, 1, 1) = "-" Then
            sign = -1
            sa = Mid(sa, 2, l - 1)
            l = Len(sa)
        End If
        ' Pads on the left with spaces, taken from the 14-space z, so the length becomes a
        ' multiple of digl. Val ignores those spaces. This only works while digl-it is at most 14.
        it = l Mod digl
        If it <> 0 Then
            sa = Mid(z, 1, digl - it) + sa
        End If
        l = Len(sa)
        ' After padding, l/digl is a whole number, so adding one half and truncating with Int
        ' gives exactly l/digl.
        orign = Int(l / digl + 1 / 2)
        For i = 1 To orign
            ' Slices digl characters at a time from the right end. With digl=4, "-12345" is padded
            ' to "   12345", giving k(1)=2345 and k(2)=1, and the next line turns k(2) into -1.
            k(i) = (Val(Mid(sa, l + 1 - i * digl, digl)))
        Next
        k(orign) = (sign * k(orign))

        If printd = 1 Then ' 4315
        End If
        ' Only the lowest element is compared with pow. On failure the array is printed and ierr
        ' is set, but the copy to out still happens.
        If k(1) > pow Then
            Print_array("Asci_array Error " + ain + " out ", k, orign)
            ierr = 1
        End If
        For i = 0 To orign
            out(i) = k(i)
        Next
        lout = orign

    End Sub 'Asci_array
    ''' <summary>
    ''' Same steps as Asci_array but typed Int64. Convert_FP_Int_Array uses it to build the array
    ''' from its digit string.
    ''' </summary>
    Public Sub Asci_Int_array(ByVal ain As String, ByVal l As Integer, ByVal out() As Int64, ByRef lout As Integer, ByRef ierr As Integer)
        'INPUT PARAMETERS String ain, Integer l,long nmax
        'OUTPUT PARAMETERS: long out(), Integer lout,ierr
        'Convert character string to unlimited precision array 
        'must be GLOBAL " t10=10^digl, digl divides nmax number of decimals per elemen,ierr >0 if error"
        Dim i, orign As Integer
        Dim sa As String
        Dim it As Int64
        Dim k(100) As Int64

        Dim z As String
        Dim sign As Integer
        z = "              "
        Dim printd As Integer

        printd = 0
        sa = LTrim(ain)
        l = Len(sa) 'length of ain 
        k(0) = 0
        sign = 1
        If Mid(sa, 1, 1) = "-" Then
            sign = -1
            sa = Mid(sa, 2, l - 1)
            l = Len(sa)
        End If
        it = l Mod digl
        If it <> 0 Then
            sa = Mid(z, 1, digl - it) + sa
        End If
        l = Len(sa)
        orign = Int(l / digl + 1 / 2)
        For i = 1 To orign
            k(i) = (Val(Mid(sa, l + 1 - i * digl, digl)))
        Next
        k(orign) = (sign * k(orign))

        If printd = 1 Then ' 4315
        End If
        If k(1) > pow Then
            Print_Int_array("Asci_array Error " + ain + " out ", k, orign)
            ierr = 1
        End If
        For i = 0 To orign
            out(i) = k(i)
        Next
        lout = orign

    End Sub

    ''' <summary>
    ''' Writes p from the top element down, so the most significant digits come first. Each element
    ''' after the first non-zero one is zero-padded to digl digits. With digl=4, p(2)=1 and p(1)=45
    ''' give "1" + "0045" = "10045".
    ''' </summary>
    Public Sub Array_Asci(ByVal p() As Object, ByVal lp3 As Object, ByRef a3 As Object)
        ' Sets p(0) to zero in the caller's array.
        p(0) = 0
        Dim a As String
        Dim i, len4 As Integer
        Dim z As String
        Dim temp As Double
        Dim sign As String
        Dim printd As Integer
        printd = 0
        sign = ""
        If printd = 1 Then
            Print_array("Array_Asci " + Str(lp3) + " p ", p, lp3)
        End If

        ' The top element is made positive so that Str emits no minus sign, then restored at the
        ' end, leaving the caller's array unchanged apart from p(0).
        temp = p(lp3)
        If temp < 0 Then
            p(lp3) = -p(lp3)
            sign = "-"
        End If
        z = "0000000000000"
        a3 = ""
        a = 0
        i = 0
        For j As Object = lp3 To 1 Step -1
            ' i switches to 1 at the first non-zero element. Leading zero elements are skipped and
            ' all later ones are printed.
            If p(j) <> 0 Or (i = 1) Then
                a = LTrim(Str(p(j)))
                If i = 1 Then
                    len4 = Len(a)
                    If len4 <> digl Then
                        ' The padding comes from the 13-zero z, so digl above 13 would leave
                        ' elements under-padded.
                        a = Mid(z, 1, digl - len4) + a
                    End If
                End If
                i = 1
                a3 = a3 + a
            End If
        Next
        ' When every element is zero, nothing was appended, so the result becomes "0".
        If i = 0 Then
            a3 = "0"
        End If
        a3 = sign + a3
        p(lp3) = temp
    End Sub

    ''' <summary>
    ''' Int64 version of Array_Asci. Unlike that routine, it leaves p(0) untouched.
    ''' </summary>
    Public Sub Array_Int_Asci(ByVal p() As Int64, ByVal lp3 As Integer, ByRef a3 As String)
        'global digl
        Dim a As String
        Dim i, len4 As Object
        Dim z As String
        Dim temp As Object
        Dim sign As String
        Dim printd As Object
        printd = 0
        sign = ""
        If printd = 1 Then
            Print_Int_array("Array_Int_Asci p", p, lp3)
        End If

        temp = p(lp3)
        If temp < 0 Then
            p(lp3) = -p(lp3)
            sign = "-"
        End If
        z = "0000000000000"
        a3 = ""
        a = 0
        i = 0
        For j As Integer = lp3 To 1 Step -1
            If p(j) <> 0 Or (i = 1) Then
                a = LTrim(Str(p(j)))
                If i = 1 Then
                    len4 = Len(a)
                    If len4 <> digl Then
                        a = Mid(z, 1, digl - len4) + a
                    End If
                End If
                i = 1
                a3 = a3 + a
            End If
        Next
        If i = 0 Then
            a3 = "0"
        End If
        a3 = sign + a3
        p(lp3) = temp

    End Sub

    ''' <summary>
    ''' Evaluates the array as a polynomial in pow by Horner's rule. With pow=10000, in1(2)=-1 and
    ''' in1(1)=2345 it yields 1, then 1*10000+2345=12345, and finally -12345.
    ''' </summary>
    Public Sub Convert_Int_Array_FP(ByVal in1 As Int64(), ByVal lin1 As Integer, ByRef tempin As Double) 'convert an integer array form to a double tempin
        Dim j, sign As Integer
        Dim temp2 As Double
        Dim printd As Integer
        printd = 0

        If printd = 1 Then
            Print_Int_array("Convert_Int_Array_FP", in1, lin1)
        End If
        temp2 = in1(lin1)
        sign = 1
        ' The top element is negated in place and restored afterwards by multiplying by sign, so
        ' the caller sees the array unchanged.
        If temp2 < 0 Then
            in1(lin1) = -in1(lin1)
            sign = -1
        End If
        tempin = 0
        For i As Integer = 1 To lin1
            j = lin1 - i + 1
            tempin = pow * tempin
            tempin = tempin + in1(j)
        Next i
        in1(lin1) = in1(lin1) * sign
        tempin = tempin * sign

        If printd = 1 Then
        End If

    End Sub 'convert_Int_array_FP
    ''' <summary>
    ''' lin1 and in1 are filled by Asci_Int_array, and the ierr it returns is discarded here.
    ''' </summary>
    Public Sub Convert_FP_Int_Array(ByVal tempin As Double, ByRef in1() As Int64, ByRef lin1 As Integer) 'convert double tempin to integer array in1
        Dim stemp As String
        Dim strim As Integer
        Dim ln5, ierr As Integer
        Dim z As String
        Dim sign As Integer 'sign of tempin
        Dim expo As Integer
        Dim lead, lead2 As Double
        Dim printd As Integer
        printd = 0 'tempin does not have commas
        'ensure digl<14 to allow lead to be converted to integer

        z = "000000000000000"
        sign = 1
        If printd = 1 Then
        End If
        lead = tempin
        If lead < 0 Then
            sign = -1
            lead = -lead
        End If
        lead = lead
        If lead >= 1 Then
            ' ln5 counts the digits of the integer part. For lead=123.75, Log10 is about 2.09, so
            ' ln5=3. The lin1 set on the next line is later replaced by Asci_Int_array.
            ln5 = Int(Math.Log10(lead) + 1)
            lin1 = Int(ln5 / digl + 1)

        Else '0<lead<1
            ' Magnitudes below 1, including zero, become a single zero element. The fraction and
            ' the sign are both dropped.
            lin1 = 1
            in1(1) = 0
            If printd = 1 Then
                Print_Int_array("Convert_FP_Int_Array tempin " + Str(lead) + " in1 ", in1, lin1)
            End If

            Exit Sub

        End If
        ' When the integer part has more than 15 digits, it is scaled down so that Str sees at
        ' most 15 integer digits. The dropped low digits later come back as padded zeros.
        expo = ln5 - 15 'leaves first 15 digits after decimal point
        If expo > 0 Then
            lead2 = lead / 10 ^ expo 'lead< 1,000,000,000,000,000
        Else
            lead2 = lead
        End If
        stemp = Str(lead2) 'format lead for Asci_Int_array
        stemp = LTrim(stemp)
        ' If Str falls back to scientific notation starting with "1E+", the mantissa is replaced
        ' by literal digits and ln5 grows by one.
        If Mid(stemp, 1, 3) = "1E+" Then
            stemp = "10000"
            ln5 = ln5 + 1
            If printd = 1 Then
            End If
        End If
        If printd = 1 Then
        End If
        ' The loop always runs at least once and appends 15 zeros per pass until at least ln5
        ' characters exist.
        Do
            stemp = stemp & z
            strim = Len(stemp)
        Loop Until strim >= ln5 '

        ' Keeping ln5 characters drops any decimal point and fraction, so "123.75" becomes "123".
        ' For lead=1.2345E20, ln5=21 and expo=6, so "123450000000000" is padded and cut to 21
        ' digits.
        stemp = Mid(stemp, 1, ln5)
        If printd = 1 Then
        End If

        Asci_Int_array(stemp, ln5, in1, lin1, ierr)
        in1(lin1) = in1(lin1) * sign
        If printd = 1 Then
            Print_Int_array("Convert_FP_Int_Array tempin " + Str(lead) + " in1 ", in1, lin1)
        End If
    End Sub 'Convert_FP_Int_Array


    ''' <summary>
    ''' Object-typed twin of Convert_Int_Array_FP, using the same Horner fold over pow and the same
    ''' temporary negation of the top element.
    ''' </summary>
    Public Sub Convert_Array_FP(ByVal in1 As Object(), ByVal lin1 As Object, ByRef tempin As Object) 'convert an integer array form to a double tempin
        Dim temp As Double
        Dim j, sign As Integer
        temp = in1(lin1)
        sign = 1
        If temp < 0 Then
            in1(lin1) = -in1(lin1)
            sign = -1
        End If
        tempin = 0
        For i As Object = 1 To lin1
            j = lin1 - i + 1
            tempin = pow * tempin
            tempin = tempin + in1(j)
        Next i
        in1(lin1) = in1(lin1) * sign
        tempin = tempin * sign
    End Sub 'convert_array_FP

    ''' <summary>
    ''' Object-typed twin of Convert_FP_Int_Array that feeds Asci_array. Because tempin is ByVal,
    ''' its negation stays local. Values below 1 give one zero element with no sign.
    ''' </summary>
    Public Sub Convert_FP_Array(ByVal tempin As Object, ByRef in1() As Object, ByRef lin1 As Object)  'covert double tempin to array in1
        Dim stemp As String
        Dim strim As Integer
        Dim ln5, ierr As Integer
        Dim z As String
        Dim sign As Integer 'sign of tempin
        Dim expo As Integer
        Dim lead As Object
        Dim printd As Integer
        printd = 0 'tempin does not have commas
        z = "000000000000000" 'ensure digl<14
        sign = 1
        If printd = 1 Then
        End If
        If tempin < 0 Then
            sign = -1
            tempin = -tempin
        End If

        If tempin >= 1 Then
            ln5 = Int(Math.Log10(tempin) + 1)
            ' This lin1 is only provisional, because Asci_array overwrites it.
            lin1 = Int(ln5 / digl + 1 / 2)
        Else ' 0 > tempin < 1
            lin1 = 1
            in1(1) = 0
            Exit Sub
        End If
        If printd = 1 Then
        End If
        expo = ln5 - 15
        ' Scaling is applied even when expo is negative. For tempin=123.75, ln5=3 and expo=-12, so
        ' lead=123750000000000, which is then cut to "123".
        lead = (tempin / 10 ^ expo)
        stemp = Str(lead)
        stemp = LTrim(stemp)
        Do
            stemp = stemp & z '382
            strim = Len(stemp)
        Loop Until strim >= ln5
        stemp = Mid(stemp, 1, ln5)
        Asci_array(stemp, ln5, in1, lin1, ierr)
        in1(lin1) = in1(lin1) * sign
        If printd = 1 Then
            Print_array("Convert_FP_Array tempin " + Str(tempin) + " in1 ", in1, lin1)
        End If

    End Sub ' Convert_FP_Array

    ''' <summary>
    ''' Parameters without types are Object, and each value is assigned to a TextBox Text property
    ''' through the default Form2 instance.
    ''' </summary>
    Public Sub DisplayForm2(ByVal x, ByVal per, ByVal [type], ByVal y, ByVal p, ByVal q, ByVal dtime)
        ' x picks the row: 2 fills the unsuffixed boxes, and 3 to 7 fill the boxes suffixed 2 to
        ' 6. Any other value changes nothing.
        Select Case x

            Case 2
                Form2.Tx.Text = x
                Form2.Tper.Text = per
                Form2.Ttype.Text = [type]
                Form2.Tp.Text = p
                Form2.Ty.Text = y
                Form2.Tq.Text = q
                Form2.TDtime.Text = dtime
            Case 3
                Form2.Tx2.Text = x
                Form2.Tper2.Text = per
                Form2.Ttype2.Text = [type]
                Form2.Tp2.Text = p
                Form2.Ty2.Text = y
                Form2.Tq2.Text = q
                Form2.TDtime2.Text = dtime
            Case 4
                Form2.Tx3.Text = x
                Form2.Tper3.Text = per
                Form2.Ttype3.Text = [type]
                Form2.Tp3.Text = p
                Form2.Ty3.Text = y
                Form2.Tq3.Text = q
                Form2.TDtime3.Text = dtime
            Case 5
                Form2.Tx4.Text = x
                Form2.Tper4.Text = per
                Form2.Ttype4.Text = [type]
                Form2.Tp4.Text = p
                Form2.Ty4.Text = y
                Form2.Tq4.Text = q
                Form2.TDtime4.Text = dtime
            Case 6
                Form2.Tx5.Text = x
                Form2.Tper5.Text = per
                Form2.Ttype5.Text = [type]
                Form2.Tp5.Text = p
                Form2.Ty5.Text = y
                Form2.Tq5.Text = q
                Form2.TDtime5.Text = dtime
            Case 7
                Form2.Tx6.Text = x
                Form2.Tper6.Text = per
                Form2.Ttype6.Text = [type]
                Form2.Tp6.Text = p
                Form2.Ty6.Text = y
                Form2.Tq6.Text = q
                Form2.TDtime6.Text = dtime
        End Select
    End Sub
End Module
