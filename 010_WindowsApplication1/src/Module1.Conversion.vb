Partial Module Module1
    'VB 2005 problems, watch out for digital problem Int(-89/1000000000)=-1 in VB2005 for "c" variable greater than digl
    'But: Int(89/1000000000)=0
    ' Liner algebra by phony arrays principle

    'PARAMETRES :LIN1,LIN2,lin STAND FOR LENGTH OF THE ARRYAS.
    'LIN1 IS DYLINA (NUMBER) OF NUMBER A
    'LIN2 IS NUMBER OF VARIABLE B
    'LIN IS NUMBER OF NUMBER C
    'LIN=LIN1+LIN2-1 
    'THE ARRAY A(1), A(2), ..., A(LIN1) IS REPRESENTED
    'a(1)+a(2)*DIG+A(3)*DIG**2+...+A(lin1)*DIG**LIN1-1

    Sub Add_C_Int_array(ByVal in1() As Long, ByVal lin1 As Integer, ByVal in2 As Long, ByVal padd() As Long, ByRef dladd As Integer)
        'To C add first array variable in1 size lin1 and number in2
        'result is padd(0 to dladd) 
        ' Compute C it this way   : C=A+B or C=A-B,depents on U sing positive or negative number in2 Real mutipy integer Number
        Dim temp() As Long = New Long(ardim) {}
        Dim uremain As Long
        Dim [cint](ardim) As Long
        Dim utre As Integer
        Dim ik As Integer
        Dim lin As Integer
        utre = 1
        'temp is auxilary array

        'input  (phony_array with real variable, integer for real number . real number)
        For ik = utre To lin1
            temp(ik) = in1(ik)
        Next
        ik = 0
        uremain = in2
        lin = lin1
        'phony_arrays principle
        Dim zn As Integer = 0
        If global_trace = 1 Then zn = 1 'show procedure tracing  (1 is on,0 is off)
        Dim zn1 As Integer = 1
        Dim zn2 As Integer = 1
        Dim zn3 As Integer = 1
        If temp(lin) < 0 Then zn1 = -1
        If uremain < 0 Then zn2 = -1
        ' Both negative: the magnitudes are added and the result is marked negative through zn3.
        If zn1 = -1 And zn2 = -1 Then
            zn1 = 1 : zn2 = 1 : zn3 = -1
        End If
        If zn1 = -1 And zn2 = 1 And Test_Abs_C_Int_array(temp, lin, uremain) = 1 Then
            zn1 = 1 : zn2 = -1 : zn3 = -1
        End If
        If zn1 = 1 And zn2 = -1 And Test_Abs_C_Int_array(temp, lin, uremain) = -1 Then
            zn1 = -1 : zn2 = 1 : zn3 = -1
        End If
        If zn = 1 Then Print_Int_array("Add_C_Int_array p1", temp, lin)
        ' Clearing through lin+1 gives the final carry a zero slot to land in, so lin1 must be
        ' below ardim.
        For k = 1 To lin + 1
            [cint](k) = 0
        Next
        For k3 = 1 To lin
            If k3 = 1 Then
                ' in2 is added to the lowest group only; higher groups get its effect through the
                ' carry.
                utre = zn1 * Math.Abs(temp(k3)) + zn2 * Math.Abs(uremain) + [cint](k3)
            Else
                utre = zn1 * Math.Abs(temp(k3)) + [cint](k3)
            End If
            ' ROUNDING PROCEDURE
            Dim hi1 As Object = Int(utre / pow)
            ' Int rounds toward minus infinity, so hi always lies in 0 to pow-1 and the borrow
            ' goes into ik. Example with pow = 1000: utre = -89 gives Int(-0.089) = -1, so hi =
            ' -89 + 1000 = 911 and the next group gets -1.
            Dim hi As Integer = utre - hi1 * pow
            ik = Int(utre / pow)
            [cint](k3) = hi
            ' The carry or borrow is added to the next group before that group is processed, so it
            ' spreads upward through the array.
            [cint](k3 + 1) = [cint](k3 + 1) + ik
            If zn = 1 Then Print_Int_array("Add_C_Int_array p3", [cint], lin + 1)
        Next

        'CALL ROUNDING     IF FINALY DIGIT IS >,ROUND LIN RESULT TO LIN+1
        If ik > 0 Then lin = lin + 1
        ' The sign lives only on the top group; lower groups always hold magnitudes, so the result
        ' sign is put back here from zn3.
        [cint](lin) = Math.Abs([cint](lin)) * zn3
        If zn = 1 Then Print_Int_array("Add_C_Int_array p3", [cint], lin + 1)
        'move temp results cint to output padd
        For k5 = 0 To ardim
            ' All of cint is copied, so padd must have at least ardim+1 elements.
            padd(k5) = [cint](k5)
        Next
        dladd = lin
    End Sub

    Sub Array_Asci(ByVal p() As Object, lp3 As Object, ByRef a3 As Object)
        '       create asci(character) output array a3 from array p no longer then lp3
        '       phony_array equivalent of A(N) = A(N-1)*DIG 
        'A3= A(N)
        '       GLOBALY ON ENTRY
        '       PHONY PARAMETRES P (BIG INTEGERS) AND N UNITS OF MAXIMUM LENGTH
        '       ON EXIT
        '       A3 CONTANS DECIMAL DIGLTS OF NUMBER A AND ALSO A SIGN,PLUS OPTIONALY
        '       N UNITS OF input LENGTH CHARACTERS EACH AND ONE MORE UNIT IF
        '       ENOUGH PLACE IS PRESENT(I.E. IF ON ENTRY LENGTH OF A3 EQUALS N*LIN
        '       SIGN IS ALSO STORED
        '
        Dim alfa As String
        Dim zero As String
        Dim temp As Integer
        Dim fpo As Integer
        Dim tempdbl As Double
        Dim sig As String
        'pow is the largest single lingint constant (1000000000)
        'p is C array size lp3 integer
        'lp3 is number of real number in p without decimal point
        '
        Dim trase As Integer = 0
        sig = ""
        ' Arrays are passed by reference even with ByVal, so this zero and the sign flip below
        ' reach the caller's array; only the top group is restored at the end.
        p(0) = 0
        'ON ENTRY PHONY_ARRAY P CONTANS ONE NUMBER OF N UNITS
        If trase = 1 Then
            Print_array("Array_Asci " & Str(lp3) & " p ", p, lp3)
        End If
        'NUMBER NEGATIVE ,CHANGE SIGN  phony_array principle to the variable p(lp3)
        tempdbl = p(lp3)
        If tempdbl < 0 Then
            p(lp3) = -p(lp3)
            sig = "-"
        End If
        zero = "0000000000000"
        a3 = ""
        alfa = "0"
        fpo = 0
        For i3 = lp3 To 1 Step -1
            If p(i3) <> 0 Or fpo = 1 Then
                ' Str puts a leading space before positive numbers, which LTrim removes.
                alfa = Str(p(i3))
                alfa = LTrim(alfa)
                If fpo = 1 Then
                    temp = Len(alfa) 'temp is not defined as locale i.e real number (digl)length zero to N
                    ' Only groups below the top one are zero-padded. Example with digl = 9: p(2) =
                    ' 12 and p(1) = 5 give "12000000005". The zero string holds 13 characters, so
                    ' digl must not exceed 13.
                    If temp <> digl Then alfa = Mid(zero, 1, digl - temp) & alfa 'MID=adding ascci number in 13 gligts 
                End If
                fpo = 1
                a3 = a3 + alfa 'a3 is putting together numbers begin senior positions
            End If
        Next

        'CIFRES IN ALFA(THEY ARE SENIOR BECAUSE P1 FROM A)
        'IF ALL LENGTH P ZERO INPUT,PUT TO A3 ZERO
        If fpo = 0 Then a3 = "0"
        a3 = sig + a3

        'ON EXIT, RESTORE CORRECT VALUE OF P ARRAY
        p(lp3) = tempdbl
    End Sub

    Sub Array_Int_Asci(ByVal p() As Long, lp3 As Integer, ByRef a3 As String)
        'Does the same like Array_Asci, just instead of use (array of objects) 
        'in parameters uses (array of long) (Array_Int_Asci from Convert_FP_Int_Array)
        Dim alfa As String
        Dim zero As String
        Dim temp
        Dim fpo As Integer
        Dim tempdbl As Double
        Dim sig As String
        Dim trase = 0
        sig = ""
        'ON ENTRY PHONY_ARRAY P CONTANS ONE NUMBER OF N UNITS
        If trase = 1 Then
            Print_Int_array("Array_Int_Asci p", p, lp3)
        End If
        'NUMBER NEGATIVE ,CHANGE SIGN  phony_array principle
        tempdbl = p(lp3)
        If tempdbl < 0 Then
            p(lp3) = -p(lp3)
            sig = "-"
        End If
        zero = "0000000000000"
        a3 = ""
        alfa = "0"
        fpo = 0
        For i3 = lp3 To 1 Step -1
            If p(i3) <> 0 Or fpo = 1 Then
                alfa = Str(p(i3))
                alfa = LTrim(alfa)
                If fpo = 1 Then
                    temp = Len(alfa)
                    If temp < digl Then alfa = Mid(zero, 1, digl - temp) & alfa
                    If temp > digl Then alfa = " Error " & alfa
                End If
                fpo = 1
                a3 = a3 + alfa
            End If
        Next
        If fpo = 0 Then a3 = "0"

        a3 = sig + a3
        p(lp3) = tempdbl

    End Sub

    Function Testpower(ByVal n)
        Dim npot
        'Usage: Number of digits for each number in this array
        npot = 9
        ' The result is the smallest npot of at least 10 with 2^npot > n. Example: n = 1000 gives
        ' 1024 > 1000, so 10; n = 100 also gives 10, because the loop always doubles once.
        Testpower = 2 ^ npot

        'Calculating power of two with integer exponent which is 2, 4, 8,..  and number bigest 
        '1000,.....,1000000000
        Do
            npot = npot + 1
            Testpower = Testpower * 2
        Loop Until Testpower > n
        Testpower = npot
    End Function


    Sub Asci_array(ByVal ain As Object, l As Object, ByVal out() As Object, ByRef lout As Object, ByRef ierr As Object)
        '       transfers input string of characters (string numbers in ain)  to array out
        '       GLOBAL PARAMETRES : DIGL  (DIGL PER ELEMENT)
        ' string of characters (string numbers) to array of big longinteger
        '
        '       ON ENTRY
        '       l is strin length of ain
        Dim alfa As String
        Dim k5 As Integer, temp1 As Long
        Dim nout As Integer
        Dim out1(ardim) As Object
        Dim samo As String = "              "
        Dim trase = 0

        'alfa have the string numbers
        alfa = ain
        alfa = LTrim(alfa)
        l = Len(alfa)

        out1(0) = 0 'array size

        'output negative number
        Dim znak As Integer = 1
        If Mid(alfa, 1, 1) = "-" Then
            znak = -1
            alfa = Mid(alfa, 2, l - 1)
            l = Len(alfa) 'length of out1
        End If
        'add zero in input Cstring to make full digl where digl is element of one number in array
        temp1 = l Mod digl
        ' The string is left-padded with spaces to a whole number of groups; Val skips the spaces.
        ' Example with digl = 9: "-1234567890123" keeps 13 digits, gets 5 spaces, and gives
        ' out1(1) = 567890123 and out1(2) = -1234.
        If temp1 <> 0 Then alfa = Mid(samo, 1, digl - temp1) & alfa
        'new string
        l = Len(alfa)
        nout = Int(l / digl + 0.5)

        'convert C string numbers to long integer and add them in to C_array
        For k5 = 1 To nout
            ' Chunks are taken from the right, so out1(1) is the least significant group.
            out1(k5) = Val(Mid(alfa, l + 1 - k5 * digl, digl))
        Next
        ' Only the top group carries the sign.
        out1(nout) = znak * out1(nout)
        If trase = 1 Then
        End If

        'above 1*pow is error , this is not possible one Real number to be more C array
        If out1(1) > pow Then
            Print_array("Asci_array Error " & ain & " out ", out1, nout)
            ' ierr is only ever set to 1 here, never reset, so the caller must clear it first.
            ierr = 1
        End If
        For i = 0 To nout
            out(i) = out1(i)
        Next
        lout = nout
    End Sub

    Sub Asci_Int_array(ByVal ain As String, ByVal l As Integer, ByVal out() As Long, ByRef lout As Integer, ByRef ierr As Integer)
        '       transfers input string of characters (string numbers in ain)  to array out
        '       GLOBAL PARAMETRES : DIGL  (DIGL PER ELEMENT)
        ' string of characters (string numbers) to array of big longinteger
        '
        '       ON ENTRY
        '       l is strin length of ain
        Dim alfa As String
        Dim k5 As Integer, temp1 As Long
        Dim out1(ardim) As Long
        Dim samo As String = "                                 "
        Dim trase = 0

        'alfa have the string numbers
        alfa = LTrim(ain)
        l = Len(alfa)

        out1(0) = 0 'array size

        'output negative number
        Dim znak As Integer = 1
        If Mid(alfa, 1, 1) = "-" Then
            znak = -1
            alfa = Mid(alfa, 2, l - 1)
            l = Len(alfa) 'length of out1
        End If
        'add zero in input Cstring to make full digl where digl is element of one number in array
        temp1 = l Mod digl
        If temp1 <> 0 Then alfa = Mid(samo, 1, digl - temp1) & alfa
        'new string
        l = Len(alfa)
        ' An empty string gives lout = 0 and only out(0) is written.
        lout = Int(l / digl + 0.5)

        'convert C string numbers to long integer and add them in to C_array
        For k5 = 1 To lout
            out1(k5) = Val(Mid(alfa, l + 1 - k5 * digl, digl))
        Next
        out1(lout) = znak * out1(lout)
        If trase = 1 Then
        End If

        'above 1*pow is error , this is not possible one Real number to be more C array
        If out1(1) > pow Then
            Print_Int_array("Asci_array Error " & ain & " out ", out1, lout)
            ierr = 1
        End If
        For i = 0 To lout
            out(i) = out1(i)
        Next
    End Sub

    Sub Convert_Int_Array_FP(ByVal in1() As Long, ByVal lin1 As Integer, ByRef tempin As Double)
        'convert Weighted sum of big longinteger format to floating point format with double precision
        Dim sig, k As Integer
        Dim tempdbl As Double
        Dim trase As Integer = 0

        If trase = 1 Then Print_Int_array("Convert_Int_Array_FP", in1, lin1)
        ' The sign is taken off the top group so that all groups add as magnitudes, then put back.
        ' Example with pow = 1000: groups 5 and 12 give 12 * 1000 + 5 = 12005.
        tempdbl = in1(lin1)
        sig = 1
        If tempdbl < 0 Then
            in1(lin1) = -in1(lin1)
            sig = -1
        End If

        tempin = 0
        ' Horner order from the top group down: each step multiplies by pow before adding the next
        ' lower group.
        For i = 1 To lin1
            k = lin1 - i + 1
            tempin = pow * tempin

            tempin = tempin + in1(k)
        Next

        in1(lin1) = in1(lin1) * sig

        tempin = tempin * sig
        If trase = 1 Then
        End If
    End Sub
    Sub Convert_FP_Int_Array(ByVal tempin As Double, ByRef in1() As Long, ByRef lin1 As Integer)
        'convert floating point data in tempin to the big longinteger phony_array
        '
        Dim flchar As String
        Dim sig As Integer

        Dim zero As String
        Dim lchar, lz As Integer
        Dim te As Double
        Dim error_pointer As Integer
        Dim ilchar As Integer
        Dim trase As Integer = 0

        zero = "000000000000000"
        sig = 1
        Dim tempin2 As Double
        If trase = 1 Then
        End If

        'if tempin<0 change siggn 
        tempin2 = tempin
        If tempin2 < 0 Then
            sig = -1
            tempin2 = -tempin2
        End If
        tempin2 = tempin2
        ' Values below 1, zero included, become a single zero group, so any fraction is dropped.
        If tempin2 >= 1 Then
            'real length of number for 1.0d0 will be 1 with 10.0d0 will be 2.....
            lchar = Int(Math.Log10(tempin2) + 1.0)
            'find the length of to C array, 15 digit per element. for tempin2 = 0.0d0 always will be lin=1, array filled with zero's 
            lin1 = Int(lchar / digl + 1.0)
        Else
            lin1 = 1
            in1(1) = 0
            If trase = 1 Then
                Print_Int_array("Convert_FP_Int_Array tempin " & Str(tempin2) & " in1 ", in1, lin1)
            End If
            GoTo out
        End If
        'ik is length of array number variable tempin  for example 
        ilchar = lchar - 15
        If ilchar > 0 Then
            ' The value is scaled down so that Str shows at most 15 significant digits; the
            ' remaining places are filled with zeros below.
            te = tempin2 / (10.0 ^ ilchar)
        Else
            te = tempin2
        End If
        flchar = Str(te)
        flchar = LTrim(flchar)
        ' If Str returns the exponent form "1E+", the scaled value has rounded up to a power of
        ' ten, so the number gains one digit.
        If Mid(flchar, 1, 3) = "1E+" Then
            flchar = "10000"
            lchar = lchar + 1
            If trase = 1 Then

            End If
        End If
        If trase = 1 Then

        End If

        Do
            flchar = flchar & zero
            lz = Len(flchar)
        Loop Until lz >= lchar
        ' Cutting to lchar characters drops any decimal point and fraction that Str produced.
        flchar = Mid(flchar, 1, lchar)
        If trase = 1 Then

        End If
        Asci_Int_array(flchar, lchar, in1, lin1, error_pointer)
        in1(lin1) = in1(lin1) * sig
        If trase = 1 Then
            Print_Int_array("Convert_FP_Int_Array tempin " & Str(tempin2) & " in1 ", in1, lin1)
        End If
out:
    End Sub

    Sub Convert_Array_FP(ByVal in1() As Object, ByVal lin1 As Object, ByRef tempin As Object)
        'convert Weighted sum of big longinteger format to floating point format with double precision
        Dim sig As Integer
        Dim k As Integer
        Dim tempdbl As Double
        tempdbl = in1(lin1)
        sig = 1
        If tempdbl < 0.0 Then
            in1(lin1) = -in1(lin1)
            sig = -1
        End If

        tempin = 0
        For i = 1 To lin1
            k = lin1 - i + 1
            tempin = pow * tempin
            tempin = tempin + in1(k)
        Next
        in1(lin1) = in1(lin1) * sig
        tempin = tempin * sig
    End Sub
    'Added for Convert_Array_FP 
    Sub Convert_FP_Array(ByVal tempin As Object, ByRef in1() As Object, ByRef lin1 As Object)
        'convert floating point data in tempin to the big longinteger phony_array
        Dim sig As Integer

        Dim lchar, ilchar, lz As Integer
        Dim zero As String
        Dim te As Object, flchar As String, newerr As Integer, trase As Integer = 0
        zero = "000000000000000"
        sig = 1
        'real data in tempin, rezult number in in1 (array of integer), length of array-lin1
        If trase = 1 Then

        End If
        If tempin < 0.0 Then
            sig = -1
            tempin = -tempin
        End If
        If tempin >= 1.0 Then
            'real length of number for 1.0d0 will be 1 with 10.0d0 will be 2.....
            lchar = Int(Math.Log10(tempin) + 1.0)
            'find the length of to C array, 15 digit per element. for tempin = 0.0d0 always will be lin=1, array filled with zero's 
            lin1 = Int(lchar / digl + 0.5)
        Else
            lin1 = 1
            in1(1) = 0
            Exit Sub
        End If
        If trase = 1 Then

        End If
        'ik is length of array number variable tempin  for example 
        ilchar = lchar - 15
        ' ilchar may be negative here, which scales small values up to about 15 integer digits;
        ' Mid then keeps only the first lchar of them.
        te = tempin / (10.0 ^ ilchar)
        flchar = Str(te)
        flchar = LTrim(flchar)
        Do
            flchar = flchar & zero
            lz = Len(flchar)
        Loop Until lz >= lchar

        flchar = Mid(flchar, 1, lchar)

        Asci_array(flchar, lchar, in1, lin1, newerr)

        in1(lin1) = in1(lin1) * sig

        If trase = 1 Then
            Print_array("Convert_FP_Array tempin " & Str(tempin) & " in1 ", in1, lin1)
        End If
    End Sub


End Module
