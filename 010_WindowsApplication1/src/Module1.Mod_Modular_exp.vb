' Multi-element number arithmetic built on the module's array routines. GETPRIEM_array and its
' Int64 twin try odd divisors 3, 5, 7, ... against a candidate and raise the candidate by two
' until Test_array accepts it. The Mod_ routines take a remainder by keeping only the remainder
' output of the matching Div_ routine. Modular_exp_array uses Mul_array, Mod_array and Div_2_array
' to raise a base to an exponent modulo a modulus by repeated squaring. MODL, MODDP and
' modular_pow do the same scalar work on whole numbers held in Doubles. Each array travels with a
' separate length, and module-level values such as two, ltwo, lone, Lcp and ardim are set or read
' here.
Partial Module Module1

    ''' <summary>
    ''' Searches upward from the number in in1 (elements 1 to lin1) for a candidate that Test_array
    ''' accepts, and writes it to out1 with its length in lout1. For each candidate, trial divisors
    ''' 3, 5, 7, ... are tried in turn. A zero remainder rejects the candidate, while Test_array
    ''' returning 1 on the divisor's square accepts it. The local arrays hold 101 elements, so lin1
    ''' must not exceed 100.
    ''' </summary>
    Public Sub GETPRIEM_array(ByVal in1() As Object, ByVal lin1 As Object, ByRef out1() As Object, ByRef lout1 As Object)
        Dim A(100) As Object
        Dim nn, telli, lsq, lrem, lquo As Integer
        Dim resto(100), sq(100), resto22(100) As Object
        Dim as1, as2, as11, as22, as3, ch1, ch2 As String
        Dim ip As Object
        Dim ii As Integer
        Dim trep As Integer
        Dim resto1(100) As Object

        ' Index 0 of each working array is cleared; the number's elements are copied from index 1.
        A(0) = 0
        resto1(0) = 0
        sq(0) = 0
        resto(0) = 0
        resto22(0) = 0

        as1 = "" : as11 = "" : as2 = "" : as22 = ""
        as3 = "" : ch1 = "" : ch2 = ""

        ' trep selects Array_Asci trace dumps: 1 shows candidate and division results, 2 shows the
        ' divisor and its square, and 0 shows none.
        trep = 0
        'GET 3 SOU ARRAY A 
        For ip = 1 To lin1
            A(ip) = in1(ip)
        Next

        nn = lin1

        'PAME NA VREMIE PRIEMO TOU NN 
        If trep = 1 Then Array_Asci(A, nn, as1)
        If trep = 1 Then 'PANE STIN EPOMENI
        End If '6
        'ARXIZOUME
        resto(1) = 1
        telli = 1
        ' two holds the one-element number 2 that Add_array adds to step both the trial divisor
        ' and the candidate.
        two(1) = 2
        ltwo = 1

DOSURE:
        'EDW ARXIZOUME NA PAEIS CH=CH^2 MO TOU 
        For ii = 0 To ardim : resto(ii) = 0 : Next
        resto(1) = 1
        telli = 1
        Lcp = 0
DOSUREL:
        ' Lcp counts the divisors tried for the current candidate.
        Lcp = Lcp + 1
        Add_array(resto, telli, two, ltwo, resto, telli) 'PROS8ESI  aa+2
        If trep = 2 Then Array_Asci(resto, telli, as22)
        If trep = 2 Then 'PANE STIN EPOMENI
        End If '7
        lquo = 0 : lrem = 0
        ' The quotient goes to resto1/lquo and the remainder to resto22/lrem; only the remainder
        ' steers the search.
        Div_array(A, nn, resto, telli, resto1, lquo, resto22, lrem)
        If trep = 1 Then
            Array_Asci(resto1, lquo, as11)
            Array_Asci(resto22, lrem, as2)
        End If

        'VLEPEI EKFRASI A-MOD ( C MOD A) * ( C MOD A) MOD A   
        lsq = 0
        Mul_array(resto, telli, resto, telli, sq, lsq)
        ' The divisor is squared and tested against A; a result of 1 ends the trials for this
        ' candidate.
        ip = Test_array(sq, lsq, A, nn)
        If trep = 2 Then Array_Asci(sq, lsq, ch2)
        If trep = 2 Then 'PANE STIN EPOMENI
        End If '8

        'EG(PERITI)STILI EPANALIPSIS 
        If ((resto22(1) = 0 And lrem = 1) Or ip = 1) Then GoTo PSST
        GoTo DOSUREL
PSST:
        If trep = 1 Then
            Array_Asci(resto, telli, ch1)
            Array_Asci(sq, lsq, ch2)
            Array_Asci(resto1, lquo, as11)
            Array_Asci(resto22, lrem, as2)
        End If
        If ip = 1 Then
            If trep = 1 Then Array_Asci(A, nn, as3)
            If trep = 1 Then
            End If '14 
            ' Copying starts at index 0, so out1 must hold at least nn + 1 elements.
            For ii = 0 To nn
                out1(ii) = A(ii)
            Next
            lout1 = nn 'ELEGXOS KAI TELOS
            GoTo TELOS3
        End If
        'ELEGXOSSSS AA=AA+2 TELOS GYRO KAI GYRO STO DOSURE
        Add_array(A, nn, two, ltwo, A, nn)
        If trep = 1 Then Array_Asci(A, nn, as1)
        If trep = 1 Then 'PANE STIN EPOMENI
        End If
        GoTo DOSURE
TELOS3:
    End Sub


    ''' <summary>
    ''' Runs the same search as GETPRIEM_array on Int64 element arrays, adding the constant 2
    ''' through Add_C_Int_array instead of the shared two array. lin1 must not exceed 100.
    ''' </summary>
    Public Sub GETPRIEM_Int_array(ByVal in1() As Int64, ByVal lin1 As Integer, ByRef out1() As Int64, ByRef lout1 As Int64)

        Dim A(100) As Int64
        Dim nn, telli, lsq, lrem, lquo As Integer
        Dim resto(100), sq(100), resto22(100) As Int64
        Dim as1, as2, as11, as22, as3, ch1, ch2 As String
        Dim ip As Object
        Dim ii As Integer
        Dim trep As Integer
        Dim resto1(100) As Int64

        A(0) = 0
        resto1(0) = 0
        sq(0) = 0
        resto(0) = 0
        resto22(0) = 0

        as1 = "" : as11 = "" : as2 = "" : as22 = ""
        as3 = "" : ch1 = "" : ch2 = ""

        trep = 0
        'GET 3 SOU ARRAY A 
        For ii = 1 To lin1
            A(ii) = in1(ii)
        Next

        nn = lin1

        'PAME NA VREMIE PRIEMO TOU NN 
        If trep = 1 Then Array_Int_Asci(A, nn, as1)
        If trep = 1 Then 'PANE STIN EPOMENI
        End If '6
        'ARXIZOUME
        resto(1) = 1
        telli = 1
DOSURE:
        'EDW ARXIZOUME NA PAEIS CH=CH^2 MO TOU 
        For ii = 0 To ardim : resto(ii) = 0 : Next
        resto(1) = 1
        telli = 1
        Lcp = 0
DOSUREL:
        Lcp = Lcp + 1
        Add_C_Int_array(resto, telli, CLng(2), resto, telli) 'PROS8ESI  aa+2
        If trep = 2 Then Array_Int_Asci(resto, telli, as22)
        If trep = 2 Then 'PANE STIN EPOMENI
        End If '7
        lquo = 0 : lrem = 0
        Div_int_array(A, nn, resto, telli, resto1, lquo, resto22, lrem)
        ' Trace dumps here are limited to the first nine divisors of each candidate (Lcp 1 to 9).
        If trep = 1 And Lcp < 10 Then
            Array_Int_Asci(resto1, lquo, as11)
            Array_Int_Asci(resto22, lrem, as2)
        End If
        'VLEPEI EKFRASI A-MOD ( C MOD A) * ( C MOD A) MOD A   
        lsq = 0
        Mul_Int_array(resto, telli, resto, telli, sq, lsq)
        ip = Test_Int_array(sq, lsq, A, nn)
        If trep = 2 Then Array_Int_Asci(sq, lsq, ch2)
        If trep = 2 Then 'PANE STIN EPOMENI
        End If '8

        'EG(PERITI)STILI EPANALIPSIS 
        If ((resto22(1) = 0 And lrem = 1) Or ip = 1) Then GoTo PSST
        GoTo DOSUREL
PSST:
        If trep = 1 Then
            Array_Int_Asci(resto, telli, ch1)
            Array_Int_Asci(sq, lsq, ch2)
            Array_Int_Asci(resto1, lquo, as11)
            Array_Int_Asci(resto22, lrem, as2)
        End If
        If ip = 1 Then
            If trep = 1 Then Array_Int_Asci(A, nn, as3)
            If trep = 1 Then
            End If '14 
            For ii = 0 To nn
                out1(ii) = A(ii)
            Next
            lout1 = nn 'ELEGXOS KAI TELOS
            GoTo TELOS3
        End If
        'ELEGXOSSSS AA=AA+2 TELOS GYRO KAI GYRO STO DOSURE
        Add_C_Int_array(A, nn, CLng(2), A, nn)
        If trep = 1 Then Array_Int_Asci(A, nn, as1)
        If trep = 1 Then 'PANE STIN EPOMENI
        End If
        GoTo DOSURE
TELOS3:
    End Sub
    ''' <summary>
    ''' Six multiplications by 10 push x from 1e306 past the largest Double. op is then doubled
    ''' until adding 1 no longer changes it, so k ends as the number of doublings.
    ''' </summary>
    Public Sub Mathematics()
        Dim x, k
        Dim i As Integer
        Dim op As Object

        x = 1.0E+306
        For i = 1 To 6
            x = x * 10
        Next i
        k = 0
        op = 1
1001:
        k = k + 1
        op = op * 2
        If k Mod 5 = 0 Then
        End If

        If op + 1 <> op Then GoTo 1001
    End Sub
    ''' <summary>
    ''' Gets the remainder of a1 by n2 from Div_array into mod3 and lmod3. The quotient lands in the
    ''' local div3 and is dropped, and ip starts the quotient length at 0.
    ''' </summary>
    Public Sub Mod_array(ByVal a1() As Object, ByVal dla1 As Object, ByVal n2() As Object, ByVal dln2 As Object, ByVal mod3() As Object, ByRef lmod3 As Object)
        ' find modulus of  array (a1,dla1) mod (n2,dln2)
        Dim div3(100) As Object

        Dim ip As Object
        Dim trep As Object

        trep = 0

        If trep = 1 Then Print_array("Mod_array a", a1, dla1)

        If trep = 1 Then Print_array("Mod_array n", n2, dln2)

        ip = 0
        Div_array(a1, dla1, n2, dln2, div3, ip, mod3, lmod3)

    End Sub
    ''' <summary>
    ''' Same as Mod_array for Int64 element arrays, through Div_int_array.
    ''' </summary>
    Public Sub Mod_Int_array(ByVal a1() As Int64, ByVal dla1 As Integer, ByVal n2() As Int64, ByVal dln2 As Integer, ByVal mod3() As Int64, ByRef lmod3 As Integer)
        ' find modulus of  array (a1,dla1) mod (n2,dln2)
        Dim div3(100) As Int64

        Dim ip As Integer
        Dim trep As Integer

        trep = 0

        If trep = 1 Then Print_Int_array("Mod_array a", a1, dla1)

        If trep = 1 Then Print_Int_array("Mod_array n", n2, dln2)

        ip = 0
        Div_int_array(a1, dla1, n2, dln2, div3, ip, mod3, lmod3)

    End Sub
    ''' <summary>
    ''' Gets the remainder of the array a1 by the single Int64 n2, returned as one value in mod3.
    ''' </summary>
    Public Sub Mod_C_Int_array(ByVal a1() As Int64, ByVal dla1 As Integer, ByVal n2 As Int64, ByRef mod3 As Int64)
        ' find modulus of  array (a1,dla1) mod n2
        Dim div3(100) As Int64

        Dim ip As Integer
        Dim trep As Integer

        trep = 0

        If trep = 1 Then Print_Int_array("Mod_array a", a1, dla1)

        If trep = 1 Then
        End If '1
        ip = 0
        Div_C_Int_array(a1, dla1, n2, div3, ip, mod3)

    End Sub
    ''' <summary>
    ''' Returns b1 * b2 mod nn. A product of at least 2^52 is not formed directly: each factor is
    ''' split at 10000 into high and low parts, and every partial product is reduced by MODL after
    ''' each multiplication by 10000. Smaller products are formed directly and checked: ierr becomes
    ''' 1 if dividing back by b1 does not give b2, and 2 if the quotient and remainder disagree.
    ''' </summary>
    Public Function MODDP(ByVal b1, ByVal b2, ByVal nn, ByVal ierr)
        'STO KORIFON 3A YPOLOGIZOUME TO AA*BB MOD NN('AA) OPOU AA BB NN DLADIPLI AKRIVIA 15PSIF 
        '  MODULAR MULTIPLICATION BASED ON SPLITTING 

        Dim A, B, c, d, f, e, t, gd

        Dim test As Object
        Dim restk As Object

        test = 0
        If ((b1 * b2) >= 4.503599627370496E+15) Then
            ' Example: b1 = 123456789 gives A = 12345 and B = 6789, so b1 = A*10000 + B. Then
            ' b1*b2 = A*c*10^8 + (A*d + B*c)*10^4 + B*d, and t, e and f are those three terms
            ' reduced mod nn.
            gd = 10000
            A = Int(b1 / gd)
            B = b1 Mod gd
            c = Int(b2 / gd)
            d = b2 Mod gd

            t = A * c
            t = MODL(t, nn)
            t = t * gd
            t = MODL(t, nn)
            t = t * gd
            t = MODL(t, nn)

            e = A * d
            e = MODL(e, nn)
            e = e * gd
            e = MODL(e, nn)

            f = B * c
            f = MODL(f, nn)
            f = f * gd
            f = MODL(f, nn)

            ' B*d is below 10^8 and is added unreduced; the final MODL brings the sum back under
            ' nn.
            t = t + e + f + B * d
            If test = 1 Then
            End If '1
            'MOD(NN)
            restk = MODL(t, nn)
        Else
            'SINITHISMENI PODIKI MULTIPATION FOURA
            e = (b1 * b2)
            If Int(e / b1) <> b2 Then ierr = 1
            'BRES TO M KAI R 
            A = Int(e / nn)
            B = MODL(e, nn)
            'ELENGAKME AN TO R EINAI SWSTO 
            'PREPPEI (GINOMENO-R) DIKEMENO STO M 
            If A <> Int((e - B) / nn) Then ierr = 2
            restk = B
            'EPISTREPSE TO R 
        End If
        MODDP = restk
    End Function
    ''' <summary>
    ''' Floored remainder a - Int(a/n)*n. For positive n the result lies in 0 to n-1 even when a is
    ''' negative, for example MODL(-7, 3) = -7 - (-3)*3 = 2.
    ''' </summary>
    Public Function MODL(ByVal a, ByVal n)
        Dim c, b
        c = Int(a / n)
        b = a - c * n
        MODL = b
    End Function
    ''' <summary>
    ''' Computes x^a mod n from the low bit up: each pass multiplies result by c when b is odd,
    ''' halves b, squares c, and adds one to lc. The loop always runs at least once, so a = 0 gives
    ''' result 1. Example: x = 3, a = 5, n = 7 sees b as 5, 2, 1, and result goes 3, 3, then 3*4 mod
    ''' 7 = 5, which is 243 mod 7, with lc = 3.
    ''' </summary>
    Public Sub modular_pow(ByVal x, ByVal a, ByVal n, ByRef result, ByRef lc, ByRef ierr)
        Dim out, c, b, jz
        result = 1
        b = a
        c = x
        ierr = 0
        lc = 0
        Do
            out = Int(b / 2)
            jz = b - 2 * out
            If jz = 1 Then
                result = MODDP(result, c, n, ierr)
                ' Making b even first keeps b / 2 a whole number.
                b = b - 1
            End If

            b = b / 2
            c = MODDP(c, c, n, ierr)
            lc = lc + 1
        Loop While b <> 0

    End Sub
    ''' <summary>
    ''' Array form of modular_pow. The base and exponent are copied into base33 and p for indices 0
    ''' to ardim, so both inputs need that many elements. result starts as the one-element number 1.
    ''' Each pass multiplies result by base33 when p is odd, halves p with Div_2_array, and replaces
    ''' base33 by its square mod n33, while lc counts the passes.
    ''' </summary>
    Public Sub Modular_exp_array(ByVal baseo() As Object, ByVal lbaseo As Object, _
     ByVal expo() As Object, ByVal lexpo As Object, _
     ByVal n33() As Object, ByVal ln3 As Object, _
    ByVal result() As Object, _
    ByRef lresult As Object, ByRef lc As Object, _
     ByRef ierr As Object)
        Dim rest, L1, L2, lmum, trep As Integer
        Dim asci As String
        Dim ip As Integer

        Dim p(100), base33(100), mum(100), prod(100) As Object
        Dim asci1 As String

        asci = ""
        asci1 = ""
        trep = 0
        lone = 1
        ltwo = 1

        For ip = 0 To ardim
            p(ip) = expo(ip)
            base33(ip) = baseo(ip)
        Next

        L1 = lexpo
        L2 = lbaseo
        result(1) = 1
        lresult = 1
        lc = 0

        If trep = 2 Then Print_array("Modular_exp_array " & Str(lc) & " expo=a ", expo, lexpo)

        If trep = 1 Then Print_array("Modular_exp_array " & Str(lc) & " base=x ", base33, L2)
        If trep = 1 Then Print_array("Modular_exp_array " & Str(lc) & " n ", n33, ln3)
        ierr = 0
        lc = 0
        ' The loop always makes at least one pass and ends once p is a single element equal to 0.
        Do 'EDW EINAI I YPOLOGISMOS KALI 'KA7ETI GIA TOU POWA   
            ' Parity is read from p(1) alone, and the loop stops once p is 0.
            If (p(1) Mod 2 = 1) Then
                If trep = 2 Then Print_array("Modular_exp_array " & Str(lc) & " base ", base33, L2)
                Mul_array(result, lresult, base33, L2, prod, rest)
                If trep = 2 Then Print_array("Modular_exp_array " & Str(lc) & " result*base ", prod, rest)
                If trep = 2 Then Array_Asci(prod, rest, asci)
                If trep = 2 Then
                End If  '1

                ' Reducing after every multiply keeps the next Mul_array operands bounded by n33.
                Mod_array(prod, rest, n33, ln3, result, lresult)
                If trep = 1 Then Array_Asci(result, lresult, asci1)
                If trep = 1 Then
                End If  '2
                ' Subtracting 1 makes p(1) even before the halving below.
                p(1) = p(1) - 1
            End If
            If trep = 2 Then Print_array("Modular_exp_array " & Str(lc) & " expp1 ", p, L1)
            ' p is halved in place: the halved value is written back over p and its length into
            ' L1.
            Div_2_array(p, L1, p, L1, mum, lmum)
            If trep = 2 Then Print_array("Modular_exp_array " & Str(lc) & " expp2 ", p, L1)
            Mul_array(base33, L2, base33, L2, prod, rest)
            Mod_array(prod, rest, n33, ln3, base33, L2)
            If trep = 1 Then Print_array("Modular_exp_array " & Str(lc) & " result ", result, lresult)
            If trep = 1 Then Print_array("Modular_exp_array " & Str(lc) & " expp3 ", p, L1)

            lc = lc + 1
        Loop While p(1) <> 0 Or L1 > 1

        If trep = 1 Then Print_array("Modular_exp_array " & Str(lc) & " result ", result, lresult)
        If trep = 1 Then Print_array("Modular_exp_array " & Str(lc) & " n ", n33, ln3)

        ' When the element at position lresult is negative, n33 is added to result. The same check
        ' and addition are repeated up to three times in total.
        If result(lresult) < 0 Then
            Add_array(result, lresult, n33, ln3, result, lresult)
            If trep = 1 Then
                Print_array("Modular_exp_array " & Str(lc) & " result ", result, lresult)
            End If
        End If
        If result(lresult) < 0 Then
            Add_array(result, lresult, n33, ln3, result, lresult)
            If trep = 1 Then
                Print_array("Modular_exp_array " & Str(lc) & " result ", result, lresult)
            End If
        End If

        If result(lresult) < 0 Then
            Add_array(result, lresult, n33, ln3, result, lresult)
            If trep = 1 Then
                Print_array("Modular_exp_array " & Str(lc) & " result ", result, lresult)
            End If
        End If
    End Sub




End Module
