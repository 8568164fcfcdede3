''' <summary>
''' Times arithmetic on large decimal numbers typed into text boxes. Each operation button parses
''' its operands into arrays, in one of two storages chosen by the Tint toggle: Long arrays when
''' Tint's value is positive, Object arrays otherwise. It then repeats the operation for the
''' requested number of cycles between two Timer readings and writes the result text and the
''' milliseconds per cycle back to the form. The shared values digl and pow = 10^digl are set at
''' load and by the Tdigl and Tint handlers, and the Tn/Tnn TextChanged handlers keep each count box
''' equal to the number of digl-digit groups in its number. Form1_Load also seeds the one-element
''' constants 1 and 2 that the modular exponent button needs, and the square root, modular exponent
''' and Fermat buttons all first build n = n1*n2 outside their timing.
''' </summary>
Public Class Form1
    'Array as Function
    Private Sub MulButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MulButton.Click
        Dim leni As Integer : Dim l As Integer
        Dim i As Single
        Dim cycles As Single : Dim k As Integer
        Dim lenai As Integer : Dim lenaj As Integer : Dim n9 As Integer
        Dim uni1, uni2 As Object
        ' Object arrays serve the storage chosen when Tint is 0 or below, and the Long arrays on
        ' the next line serve the positive case, so only one set is filled per click.
        Dim in10(100), in11(100), in100(100) As Object
        Dim in1(100), in2(100), in3(100) As Long
        Dim temp As String : Dim uout As String
        temp = "" : uout = ""
        ' Val yields 0 for blank or non-numeric text; cycles is then 0, the timed loop runs no
        ' iterations and leni keeps the 0 set just below.
        cycles = Val(Tmulpar1.Text)
        k = Val(Tint.Text)
        Tn3.Text = "" : l = 0 : lenaj = 0 : leni = 0
        ' Only the timing box of the current storage mode is cleared, so the last timing of the
        ' other mode stays visible for comparison.
        If k = 0 Then
            Tmulpar2.Text = ""
        Else
            Tmulpar21.Text = ""
        End If

        If k > 0 Then '-------------------------------------------------------------mul Use Int array
            Asci_Int_array(Tn1.Text, n9, in1, l, lenai) : Asci_Int_array(Tn2.Text, n9, in2, lenaj, lenai)
            Lmulpar.Text = "n3 = n1*n2"
            ' DoEvents lets the new label text and the cleared boxes repaint before the first
            ' Timer reading, so that painting is not counted in the measured time.
            Application.DoEvents() 'Message: Enable control use ...
            uni1 = Timer
            For i = 1 To cycles
                ' When the second operand occupies a single element, its value in2(1) goes to the
                ' scalar routine instead of the array-by-array one. lenaj does not change inside
                ' the loop, so every cycle takes the same path.
                If lenaj = 1 Then
                    Mul_C_Int_array(in1, l, in2(1), in3, leni)
                Else
                    Mul_Int_array(in1, l, in2, lenaj, in3, leni)
                End If
            Next i
            uni2 = Timer 'get second time
            ' Only the product left by the last cycle is turned back into text for Tn3.
            Array_Int_Asci(in3, leni, temp)
            Tn3.Text = temp
        Else '-------------------------------------------------mul Use Array as function 
            Asci_array(Tn1.Text, n9, in10, l, lenai) : Asci_array(Tn2.Text, n9, in11, lenaj, lenai)
            Lmulpar.Text = "n3 = n1*n2"
            Application.DoEvents() 'Message: Enable control use ...
            uni1 = Timer
            For i = 1 To cycles
                Mul_array(in10, l, in11, lenaj, in100, leni)
            Next i
            uni2 = Timer 'get second time
            Array_Asci(in100, leni, temp)
            Tn3.Text = temp
        End If
        ' Storing leni fires Tnn3_TextChanged, which replaces it with the digit-based count of Tn3
        ' whenever digl > 0 and Tn3 is not empty.
        Tnn3.Text = leni
        'print used time
        Dim total As Object : Dim tfmt As String : total = uni2 - uni1
        total = (total * 1000) / (cycles)
        tfmt = "##.#####" : USINGX(total, tfmt, uout)
        If k = 0 Then
            Tmulpar2.Text = uout
        Else
            Tmulpar21.Text = uout
        End If

    End Sub
    ''' <summary>
    ''' End stops the application at once rather than closing the form in the usual way.
    ''' </summary>
    Private Sub EndButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EndButton.Click
        End
    End Sub
    ''' <summary>
    ''' Sets up state the buttons depend on: the one-element constants 1 and 2 in both storage types
    ''' (lengths lone and ltwo of 1), default Tn6/Tn7 inputs, the frontback_test flag, and digl with
    ''' pow read from Tdigl.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ii As Long : Dim nn As Integer
        Dim uin1 As String : Dim uout1 As String
        Dim ninc(1) As Long
        two(1) = 2 : itwo(1) = 2 : ltwo = 1
        one(1) = 1 : ione(1) = 1 : lone = 1
        uout1 = ""
        ' Assigning numbers to Text stores their decimal strings and fires the Tn6/Tn7 TextChanged
        ' handlers.
        Tn6.Text = 3347831
        Tn7.Text = 3674609
        frontback_test = Val(TFB.Text)
        digl = Val(Tdigl.Text)
        ' With digl = 7, pow is 10000000, the same pair that Tint_Click forces.
        pow = 10 ^ digl
        Me.Height = 373
        Tn1.Left = 30 : Tn2.Left = 30 : Tn3.Left = 30 : Tn4.Left = 30   ' number size
        ' Tpower1 shows the power of two TestIpower reaches in a Long, and Tpower2 shows the
        ' Double limit from TestFPpower, formatted with 17 digit places.
        ii = TestIpower() : Tpower1.Text = Str(ii)
        Dim xxx As Object = TestFPpower()
        uin1 = "#################" : USINGX(xxx, uin1, uout1) : Tpower2.Text = uout1
        nn = 1
        ' Runs one multiplication of the Long constants 1 and 2 just after they are set, passing
        ' nn for every length; ninc has only elements 0 and 1. Limask then shows Imask.
        Mul_Int_array(ione, nn, itwo, nn, ninc, nn)
        Limask.Text = Imask
    End Sub
    ''' <summary>
    ''' Divides Tn3 by Tn2, as the label n4=n3/n2 names it, repeating the call the number of times
    ''' in Tdivpar1. It shows the first result array in Tn4 and the second in Tn5, the timing in
    ''' Tdivpar2 or Tdivpar21, and Lcd in TLc1 afterwards.
    ''' </summary>
    Private Sub DivButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DivButton.Click
        Dim lenaj As Integer, l As Integer
        Dim i As Single
        Dim cycles As Single : Dim k As Integer
        Dim lenai As Integer : Dim lenb As Integer : Dim lenr As Integer : Dim n9 As Integer
        Dim uni1, uni2 As Object
        Dim in2v(100), in1v(100), inbv(100), in6v(100) As Object
        Dim in1(100), inb(100), in2(100), in6(100) As Long
        Dim temp, tempq, tempr, tempm As String : Dim uout As String
        uout = "" : tempq = "" : tempr = "" : temp = "" : tempm = ""
        cycles = Val(Tdivpar1.Text)
        k = Val(Tint.Text)
        Tn4.Text = "" : Tn5.Text = ""
        If k = 0 Then
            Tdivpar2.Text = ""
        Else
            Tdivpar21.Text = ""
        End If
        TLc1.Text = ""
        Application.DoEvents() 'Message: Enable control use ...
        If k > 0 Then '-------------------------------------------------------use Int array
            ' in1 holds the divisor from Tn2 and inb holds the dividend from Tn3. Writing inb back
            ' to Tn3 shows the dividend as rebuilt from its array, whereas the Object path below
            ' rewrites both Tn2 and Tn3.
            Asci_Int_array(Tn2.Text, n9, in1, l, lenai) : Asci_Int_array(Tn3.Text, n9, inb, lenb, lenai)
            Array_Int_Asci(inb, lenb, tempr) : Tn3.Text = tempr
            Array_Int_Asci(in1, l, tempq) : Ldivpar.Text = "n4=n3/n2"
            Application.DoEvents() 'Message: Enable control use ...
            uni1 = Timer
            ' A divisor of exactly one element holding 2 takes the dedicated halving routine. Any
            ' other divisor takes the general one, including a multi-element divisor whose element
            ' 1 is 2, because l must also be 1.
            If in1(1) = 2 And l = 1 Then
                For i = 1 To cycles : Div_2_Int_array(inb, lenb, in2, lenaj, in6, lenr) : Next i
            Else
                For i = 1 To cycles : Div_int_array(inb, lenb, in1, l, in2, lenaj, in6, lenr) : Next i
            End If
            uni2 = Timer 'get second time
            Array_Int_Asci(in2, lenaj, temp) : Tn4.Text = temp
            Array_Int_Asci(in6, lenr, tempm) : Tn5.Text = tempm
        Else '------------------------------------------------------------use Array as function
            Asci_array(Tn2.Text, n9, in1v, l, lenai) : Asci_array(Tn3.Text, n9, inbv, lenb, lenai)
            Array_Asci(in1v, l, tempq) : Tn2.Text = tempq : Array_Asci(inbv, lenb, tempr) : Tn3.Text = tempr
            Ldivpar.Text = "n4=n3/n2"
            Application.DoEvents() 'Message: Enable control use ...
            uni1 = Timer
            If in1v(1) = 2 And l = 1 Then
                For i = 1 To cycles : Div_2_array(inbv, lenb, in2v, lenaj, in6v, lenr) : Next i
            Else
                For i = 1 To cycles : Div_array(inbv, lenb, in1v, l, in2v, lenaj, in6v, lenr) : Next i
            End If
            uni2 = Timer 'get second time
            Array_Asci(in2v, lenaj, temp) : Tn4.Text = temp : Array_Asci(in6v, lenr, tempm) : Tn5.Text = tempm
        End If
        ' As with Tnn3 in MulButton, the Tnn4/Tnn5 handlers replace these array lengths whenever
        ' digl > 0 and the matching number box has text.
        Tnn4.Text = lenaj : Tnn5.Text = lenr
        'print used time
        Dim total As Object : Dim tfmt As String : total = uni2 - uni1 : total = (total * 1000) / (cycles)
        ' In this single-line If, the Else covers only the display assignment, so the timing lands
        ' in one of the two boxes according to the mode.
        tfmt = "##.#####" : USINGX(total, tfmt, uout) : If k = 0 Then Tdivpar2.Text = uout Else Tdivpar21.Text = uout
        TLc1.Text = Lcd
    End Sub
    ''' <summary>
    ''' Toggles the storage mode. A value of 1 switches to Object storage (0) and forces 7 digits
    ''' per element. Any other value, including 0 or blank, switches to Long storage (1) and leaves
    ''' digl unchanged. Setting Tdigl.Text also fires Tdigl_TextChanged, which derives the same digl
    ''' and pow.
    ''' </summary>
    Private Sub Tint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tint.Click
        If Val(Tint.Text) = 1 Then
            Tint.Text = "0" : Tdigl.Text = 7 : digl = 7 : pow = 10000000
        Else
            Tint.Text = 1
        End If
    End Sub
    ''' <summary>
    ''' Builds n3 = n1*n2 without timing and shows it in Tn3, then times only the root routine on n3
    ''' for Tsqrpar1 cycles. Results go to Tn4 and Tn5, as the label "n4=sqr(n3) n5=?" names them,
    ''' with Lcs in TLc2.
    ''' </summary>
    Private Sub SqrButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SqrButton.Click
        Dim leni As Integer : Dim lenj As Integer, l As Integer
        Dim i As Single
        Dim cycles As Single : Dim k As Integer
        Dim lenai As Integer : Dim uni1, uni2 As Object : Dim lena As Integer : Dim lensa As Integer : Dim n9 As Integer
        Dim in1v(100), in2v(100), in3v(100), insav(100), insbv(100) As Object
        Dim in1(100), in2(100), in3(100), insa(100), insb(100) As Long
        Dim temp As String : Dim uout As String : Dim tempc As String : Dim tempa As String
        Dim tempb As String
        uout = "" : temp = "" : tempc = "" : tempa = "" : tempb = ""
        cycles = Val(Tsqrpar1.Text) : k = Val(Tint.Text)
        If k = 0 Then Tsqrpar2.Text = "" Else Tsqrpar21.Text = ""
        Tn4.Text = "" : Tn5.Text = ""
        TLc2.Text = ""
        If k > 0 Then '         ---------------------------------------------> Int array use
            Asci_Int_array(Tn1.Text, n9, in1, l, lenai) : Asci_Int_array(Tn2.Text, n9, in2, lenj, lenai)
            ' Writing the product to Tn3 fires Tn3_TextChanged, so Tnn3 is refreshed here even
            ' though this handler never sets it.
            Mul_Int_array(in1, l, in2, lenj, in3, leni) : Array_Int_Asci(in3, leni, tempc) : Tn3.Text = tempc
            Lsqrpar.Text = "n4=sqr(n3) n5=?"
            Application.DoEvents() 'Message: Enable control use ...
            uni1 = Timer
            For i = 1 To cycles : Sqr_Int_array(in3, leni, insa, lena, insb, lensa) : Next i
            uni2 = Timer 'get second time
            Array_Int_Asci(insa, lena, tempa) : Tn4.Text = tempa
            Array_Int_Asci(insb, lensa, tempb) : Tn5.Text = tempb
        Else ' ------------------------------------------------> Array as Function
            Asci_array(Tn1.Text, n9, in1v, l, lenai) : Asci_array(Tn2.Text, n9, in2v, lenj, lenai)
            Mul_array(in1v, l, in2v, lenj, in3v, leni) : Array_Asci(in3v, leni, tempc) : Tn3.Text = tempc
            Lsqrpar.Text = "n4=sqr(n3) n5=?"
            Application.DoEvents() 'Message: Enable control use ...
            uni1 = Timer
            For i = 1 To cycles : Sqr_array(in3v, leni, insav, lena, insbv, lensa) : Next i
            uni2 = Timer 'get second time
            Array_Asci(insav, lena, tempa) : Tn4.Text = tempa : Array_Asci(insbv, lensa, tempb) : Tn5.Text = tempb
        End If
        Tnn4.Text = lena : Tnn5.Text = lensa
        'print used time
        Dim total As Object : Dim tfmt As String : total = uni2 - uni1 : total = (total * 1000) / (cycles)
        ' The wider "####.###" pattern is used by the square root, modular exponent, prime search
        ' and Fermat buttons, against "##.#####" for add, subtract, multiply and divide.
        tfmt = "####.###" : USINGX(total, tfmt, uout) : If k = 0 Then Tsqrpar2.Text = uout Else Tsqrpar21.Text = uout
        TLc2.Text = Lcs
    End Sub
    ''' <summary>
    ''' Builds its operands from Tn6 and Tn7 without timing. It forms n = n1*n2 (shown in Tn3),
    ''' prints (n1+n2)/2 and sqr(n), and then computes n4 = (n+1)/2 - sqr(n), shown in Tn4. Only the
    ''' call that takes n4 and n is timed, for TModExppar1 cycles; its result goes to Tn5 and inbit
    ''' goes to TLc3.
    ''' </summary>
    Private Sub ModExpButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModExpButton.Click
        Dim leni As Integer : Dim il As Integer
        Dim neg As Integer
        ' cycles is an Integer here, unlike the Single used in most other handlers, so Val's
        ' result is rounded on storing; for example, "2.5" becomes 2 under banker's rounding.
        Dim cycles As Integer : Dim k As Integer
        Dim lenai As Integer : Dim lenaj As Integer : Dim lenb As Integer : Dim lenr As Integer : Dim lenc As Integer : Dim n13 As Integer
        Dim uni1, uni2 As Object
        Dim in1v(100), in2v(100), in3v(100), in4v(100), in5v(100), inwv(100), inwkv(100) As Object
        Dim inbv(100), incv(100), indv(100), inzv(100) As Object
        Dim in1(100), in2(100), in3(100), in4(100), in5(100), inw(100), inwk(100) As Long
        Dim inb(100), inc(100), ind(100), inz(100) As Long
        Dim temp As String : Dim uout As String, temp1 As String, temp2 As String
        Dim nrem As Integer : Dim leninw As Integer : Dim leninz As Integer
        Dim nncyli As Integer : Dim lennz As Integer, inbit As Integer
        uout = "" : temp = "" : temp1 = "" : temp2 = ""
        cycles = Val(TModExppar1.Text) : k = Val(Tint.Text)
        lenr = 0 : neg = 0 : nrem = 0 : lenai = 0
        Tn3.Text = "" : Tn4.Text = "" : Tn5.Text = ""
        If k = 0 Then
            TModExppar2.Text = ""
        Else
            TModExppar21.Text = ""
        End If
        TLc3.Text = ""

        If k > 0 Then '-------------------------------------------------------------use Int array
            Asci_Int_array(Tn6.Text, n13, in1, il, lenc) : Asci_Int_array(Tn7.Text, n13, in2, lenaj, lenc)
            Mul_Int_array(in1, il, in2, lenaj, in3, leni) : Print_Int_array("n = n1*n2", in3, leni)
            Array_Int_Asci(in3, leni, temp) : Tn3.Text = temp
            Add_Int_array(in1, il, in2, lenaj, inb, lenr) : Div_2_Int_array(inb, lenr, inc, neg, ind, nrem)
            Print_Int_array("(n1+n2)/2 ", inc, neg) : Application.DoEvents() 'Message: Enable control use ...
            Sqr_Int_array(in3, leni, inz, lennz, inwk, leninz) : Print_Int_array("sqr(n)", inz, lennz)
            ' n + 1 uses the Long constant ione of length lone, and the division by itwo (length
            ' ltwo) halves the sum through the general division routine. For example, n = 15 gives
            ' 16 and then 8, from which sqr(n) is subtracted to form n4.
            Add_Int_array(in3, leni, ione, lone, inb, lenr)
            Div_int_array(inb, lenr, itwo, ltwo, inw, leninw, ind, nrem)
            Sub_Int_array(inw, leninw, inz, lennz, in4, lenai)
            Array_Int_Asci(in4, lenai, temp1) : Tn4.Text = temp1 : Print_Int_array(" n4 ", in4, lenai)
            Application.DoEvents() 'Message: Enable control use ...
            uni1 = Timer
            ' Every cycle passes the same in4 and in3, and only in5, lenb and inbit from the last
            ' cycle are displayed.
            For nncyli = 1 To cycles
                Modular_2_exp_Int_array(in4, lenai, in3, leni, in5, lenb, inbit, lenc)
            Next nncyli
            uni2 = Timer 'get second time
            Array_Int_Asci(in5, lenb, temp2) : Tn5.Text = temp2
        Else '--------------------------------------------------------------------use Array as function
            Asci_array(Tn6.Text, n13, in1v, il, lenc) : Asci_array(Tn7.Text, n13, in2v, lenaj, lenc)
            Mul_array(in1v, il, in2v, lenaj, in3v, leni) : Print_array("n = n1*n2", in3v, leni)
            Array_Asci(in3v, leni, temp) : Tn3.Text = temp
            Add_array(in1v, il, in2v, lenaj, inbv, lenr) : Div_2_array(inbv, lenr, incv, neg, indv, nrem)
            Print_array("(n1+n2)/2 ", incv, neg)
            Application.DoEvents() 'Message: Enable control use ...
            Sqr_array(in3v, leni, inzv, lennz, inwkv, leninz) : Print_array("sqr(n)", inzv, lennz)
            ' Forms the same (n+1)/2 - sqr(n) chain with the Object constants one and two that
            ' Form1_Load sets.
            Add_array(in3v, leni, one, lone, inbv, lenr) : Div_array(inbv, lenr, two, ltwo, inwv, leninw, indv, nrem)
            Sub_array(inwv, leninw, inzv, lennz, in4v, lenai)
            Array_Asci(in4v, lenai, temp1) : Tn4.Text = temp1 : Print_array(" n4 ", in4v, lenai)
            Application.DoEvents() 'Message: Enable control use ...
            uni1 = Timer
            For nncyli = 1 To cycles : Modular_2_exp_array(in4v, lenai, in3v, leni, in5v, lenb, inbit, lenc) : Next nncyli
            uni2 = Timer 'get second time
            Array_Asci(in5v, lenb, temp2) : Tn5.Text = temp2
        End If
        Tnn4.Text = lenai : Tnn5.Text = lenb
        'print used time
        Dim total As Object : total = uni2 - uni1 : total = (total * 1000) / (cycles) : Dim tfmt As String
        tfmt = "####.###" : USINGX(total, tfmt, uout) : If k = 0 Then TModExppar2.Text = uout Else TModExppar21.Text = uout
        TLc3.Text = Str(inbit)
    End Sub
    ''' <summary>
    ''' Runs the search from both Tn6 and Tn7 inside one timed loop, so the time per cycle covers
    ''' two searches. Results go to Tn4 and Tn5 and Lcp to TLc4.
    ''' </summary>
    Private Sub GprimeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GprimeButton.Click
        Dim il As Integer : Dim lenj As Integer
        Dim i As Single
        Dim cycles As Single : Dim k As Integer
        Dim lenai As Integer : Dim lenb As Integer : Dim lenr As Integer : Dim n13 As Integer
        Dim uni1, uni2 As Object
        Dim in1(100), in2(100), in3(100), in4(100) As Long
        Dim in1R(100), in2R(100), in3R(100), in4R(100) As Object
        Dim temp As String : Dim temp1 As String : Dim uout As String
        temp = "" : temp1 = "" : uout = ""
        Dim uin As String : Dim uin1 As String
        cycles = Val(Tgprimepar1.Text) : k = Val(Tint.Text)
        uin = Tn6.Text : uin1 = Tn7.Text
        Tn4.Text = "" : Tn5.Text = ""
        TLc4.Text = ""
        If k = 0 Then
            Tgprimepar2.Text = ""
        Else
            Tgprimepar21.Text = ""
        End If

        If k > 0 Then '-------------------------------------------------------------use int array
            ' Makes element 1 of each parsed number odd before searching, once and outside the
            ' timing; for example, a value of 10 there becomes 11.
            Asci_Int_array(uin, n13, in1, il, lenai) : If in1(1) Mod 2 = 0 Then in1(1) = in1(1) + 1
            Asci_Int_array(uin1, n13, in2, lenj, lenai) : If in2(1) Mod 2 = 0 Then in2(1) = in2(1) + 1
            Application.DoEvents() 'Message: Enable control use ...
            uni1 = Timer
            For i = 1 To cycles
                GETPRIEM_Int_array(in1, il, in3, lenb)
                GETPRIEM_Int_array(in2, lenj, in4, lenr)
            Next i
            uni2 = Timer 'get second time
            Array_Int_Asci(in3, lenb, temp) : Tn4.Text = temp : Array_Int_Asci(in4, lenr, temp1) : Tn5.Text = temp1
        Else '-----------------------------------------------------------------------------use array as function
            Asci_array(uin, n13, in1R, il, lenai) : If in1R(1) Mod 2 = 0 Then in1R(1) = in1R(1) + 1
            Asci_array(uin1, n13, in2R, lenj, lenai) : If in2R(1) Mod 2 = 0 Then in2R(1) = in2R(1) + 1
            Application.DoEvents() 'Message: Enable control use ...
            uni1 = Timer
            For i = 1 To cycles
                GETPRIEM_array(in1R, il, in3R, lenb)
                GETPRIEM_array(in2R, lenj, in4R, lenr)
            Next i
            uni2 = Timer 'get second time
            Array_Asci(in3R, lenb, temp) : Tn4.Text = temp : Array_Asci(in4R, lenr, temp1) : Tn5.Text = temp1
        End If
        Tnn4.Text = lenb : Tnn5.Text = lenr
        'print used time
        Dim total As Object : Dim tfmt As String : total = uni2 - uni1 : total = (total * 1000) / (cycles)
        tfmt = "####.###" : USINGX(total, tfmt, uout)
        If k = 0 Then Tgprimepar2.Text = uout Else Tgprimepar21.Text = uout
        TLc4.Text = Lcp  ' least common prime number output
    End Sub
    ''' <summary>
    ''' Multiplies Tn6 by Tn7 into n3 (shown in Tn3, untimed), then times the routine on n3 for
    ''' Tfermatpar1 cycles. It shows the routine's two result arrays in Tn4 and Tn5 and the count
    ''' incylo in TLc5.
    ''' </summary>
    Private Sub FermatButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FermatButton.Click
        Dim leni As Integer : Dim il As Integer : Dim lenj As Integer
        Dim i As Integer
        Dim cycles As Integer : Dim k As Integer
        Dim lenai As Integer : Dim incylo As Integer : Dim n13 As Integer
        Dim uni1, uni2 As Object
        Dim in1(100), in2(100), in3(100) As Long : Dim inf1(100) As Long : Dim inf2(100) As Long
        Dim in1v(100), in2v(100), in3v(100), inf1v(100), inf2v(100) As Object
        Dim temp As String : Dim temp1 As String : Dim temp2 As String : Dim uout As String
        uout = "" : temp = "" : temp1 = "" : temp2 = ""
        Dim lenf1 As Integer : Dim lenf2 As Integer
        Dim uin As String : Dim uin1 As String : uin = "" : uin1 = ""
        cycles = Val(Tfermatpar1.Text) : k = Val(Tint.Text) : uin = Tn6.Text : uin1 = Tn7.Text
        Tn4.Text = "" : Tn5.Text = ""
        TLc5.Text = ""
        If k = 0 Then
            Tfermatpar2.Text = ""
        Else
            Tfermatpar21.Text = ""
        End If

        If k > 0 Then '--------------------------------------------------------------use int array
            Asci_Int_array(uin, n13, in1, il, lenai) : Asci_Int_array(uin1, n13, in2, lenj, lenai)
            Mul_Int_array(in1, il, in2, lenj, in3, leni) : Array_Int_Asci(in3, leni, temp) : Tn3.Text = temp
            Print_Int_array("n1*n2", in3, leni) : Application.DoEvents() 'Message: Enable control use ...
            uni1 = Timer
            For i = 1 To cycles
                FERMAT_Int_array(in3, leni, inf1, lenf1, inf2, lenf2, incylo)
            Next i
            uni2 = Timer 'get second time
            Array_Int_Asci(inf1, lenf1, temp2) : Tn4.Text = temp2 : Array_Int_Asci(inf2, lenf2, temp1) : Tn5.Text = temp1
        Else '------------------------------------------------------------------use array as function
            Asci_array(uin, n13, in1v, il, lenai) : Asci_array(uin1, n13, in2v, lenj, lenai)
            Mul_array(in1v, il, in2v, lenj, in3v, leni) : Array_Asci(in3v, leni, temp) : Tn3.Text = temp
            Print_array("n1*n2", in3v, leni) : Application.DoEvents() 'Message: Enable control use ...
            uni1 = Timer
            For i = 1 To cycles
                FERMAT_array(in3v, leni, inf1v, lenf1, inf2v, lenf2, incylo)
            Next i
            uni2 = Timer 'get second time
            Array_Asci(inf1v, lenf1, temp2) : Tn4.Text = temp2 : Array_Asci(inf2v, lenf2, temp1) : Tn5.Text = temp1
        End If
        Tnn4.Text = lenf1 : Tnn5.Text = lenf2
        'print used time
        Dim total As Object : Dim tfmt As String :  total = uni2 - uni1 : total = (total * 1000) / (cycles)
        tfmt = "####.###" : USINGX(total, tfmt, uout)
        If k = 0 Then Tfermatpar2.Text = uout Else Tfermatpar21.Text = uout
        TLc5.Text = Str(incylo)
    End Sub
    ''' <summary>
    ''' Doubles a Long from 2^9 upward, with i tracking the exponent, until i reaches 62, and then
    ''' returns 2^62 = 4611686018427387904, which still fits in a signed 64-bit Long. If a doubling
    ''' raises an error first, On Error jumps to L0 and returns xx, the last value stored before the
    ''' failing multiplication.
    ''' </summary>
    Public Function TestIpower()
        Dim xx As Long : Dim xxx As Long : Dim i As Integer : Dim bk As Integer : bk = 0
        i = 9 : xxx = 2 ^ 9
        xx = xxx                        ' Temporarily save value.
        On Error GoTo L0
        Do
            i = i + 1
            xxx = xxx * 2
            If bk = 1 Then
            End If
            xx = xxx
        Loop Until xxx = xxx + 1 Or i = 62
TFD:    TestIpower = xxx : Exit Function
L0:     TestIpower = xx
    End Function
    ''' <summary>
    ''' xxx has no declared type, so it holds the Double from 2^9 and keeps doubling until adding 1
    ''' no longer changes it. A Double has a 53-bit significand, so 2^52 + 1 is exact but 2^53 + 1
    ''' rounds back to 2^53. The loop therefore returns 2^53 = 9007199254740992, a 16-digit value.
    ''' </summary>
    Public Function TestFPpower()
        Dim xx As Long : Dim xxx : Dim i As Integer : Dim bk As Integer : bk = 0 : i = 9 : xxx = 2 ^ 9
        Do
            i = i + 1 : xxx = xxx * 2 : xx = xxx
            If bk = 1 Then
            End If
        Loop While xxx <> xxx + 1
        TestFPpower = xxx
    End Function
    ''' <summary>
    ''' Toggles between 1 and 0, with any value other than 1 becoming 1, and copies the new value
    ''' into the shared frontback_test.
    ''' </summary>
    Private Sub TFB_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TFB.Click
        If Val(TFB.Text) = 1 Then
            TFB.Text = "0"
        Else
            TFB.Text = "1"
        End If
        frontback_test = Val(TFB.Text)
    End Sub
    ''' <summary>
    ''' A click while the field holds a value below 1 loads a preset pair into Tn6 and Tn7, longer
    ''' for more negative values. A value of 0 gives 8-digit numbers, each step down adds one digit,
    ''' and -6 or less gives 14 digits. Both branches then reset the field to 1, whatever it held.
    ''' </summary>
    Private Sub Tgprimepar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tgprimepar1.Click
        Dim N As Integer : N = Val(Tgprimepar1.Text)
        If N < 1 Then
            Select Case N
                Case 0 : Tn6.Text = 33478079 : Tn7.Text = 36746063
                Case -1 : Tn6.Text = 334780717 : Tn7.Text = 367460449
                Case -2 : Tn6.Text = 3347807173 : Tn7.Text = 3674604371
                Case -3 : Tn6.Text = 33478071761 : Tn7.Text = 36746043727
                Case -4 : Tn6.Text = 334780716989 : Tn7.Text = 367460436671
                Case -5 : Tn6.Text = 3347807169919 : Tn7.Text = 3674604366743
                Case Is <= -6 : Tn6.Text = 33478071698993 : Tn7.Text = 36746043666811
            End Select
            Tgprimepar1.Text = 1
        Else
            Tgprimepar1.Text = 1
        End If
    End Sub
    ''' <summary>
    ''' A negative cycle count loads two long preset operands into Tn1 and Tn2 and sets Tmulpar1 to
    ''' 1. Clearing the boxes first fires their TextChanged handlers with empty text, which skip the
    ''' count update because mc is 0.
    ''' </summary>
    Private Sub Tsqrpar1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tsqrpar1.TextChanged
        If Val(Tsqrpar1.Text) < 0 Then
            Tn1.Text = ""
            Tn2.Text = ""
            Tn1.Text = "33478071698956898786044169848212690817704794983713768568912431388982883793878002287614711652531743087737814467999489"
            Tn2.Text = "36746043666799590428244633799627952632279158164343087642676032283815739666511279233373417143396810270092798736308917"
            Tmulpar1.Text = 1
        End If
    End Sub
    ''' <summary>
    ''' Reads the digits per element and caps it at 9, so pow is at most 10^9; writing 9 back
    ''' re-enters this handler once with a value that passes the cap. For a positive digl, it
    ''' recomputes every count box as the number of digl-digit groups; for example, a 20-character
    ''' Tn1 with digl = 7 gives Int(19/7) + 1 = 3. A zero or negative digl leaves pow and the counts
    ''' unchanged.
    ''' </summary>
    Private Sub Tdigl_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tdigl.TextChanged
        Dim mc As Integer : digl = Val(Tdigl.Text) : If digl > 9 Then digl = 9 : Tdigl.Text = 9
        If digl > 0 Then
            pow = 10 ^ digl
            mc = Len(Tn1.Text) : Dim jtn As Integer
            ' On these single-line If statements, both the count and the write to the Tnn box
            ' happen only when the condition holds.
            If digl > 0 And mc > 0 Then jtn = Int((mc - 1) / digl) + 1 : Tnn1.Text = jtn
            mc = Len(Tn2.Text) : If digl > 0 And mc > 0 Then jtn = Int((mc - 1) / digl) + 1 : Tnn2.Text = jtn
            mc = Len(Tn3.Text) : If digl > 0 And mc > 0 Then jtn = Int((mc - 1) / digl) + 1 : Tnn3.Text = jtn
            mc = Len(Tn4.Text) : If digl > 0 And mc > 0 Then jtn = Int((mc - 1) / digl) + 1 : Tnn4.Text = jtn
            mc = Len(Tn5.Text) : If digl > 0 And mc > 0 Then jtn = Int((mc - 1) / digl) + 1 : Tnn5.Text = jtn
            mc = Len(Tn6.Text) : If digl > 0 And mc > 0 Then jtn = Int((mc - 1) / digl) + 1 : Tnn6.Text = jtn
            mc = Len(Tn7.Text) : If digl > 0 And mc > 0 Then jtn = Int((mc - 1) / digl) + 1 : Tnn7.Text = jtn
        End If
    End Sub
    ''' <summary>
    ''' Adds Tn1 and Tn2 into Tn3, timed over Taddpar1 cycles, with the timing in Taddpar2 (Object
    ''' storage) or Taddpar3 (Long storage). No count is written here; Tnn3 follows from
    ''' Tn3_TextChanged when Tn3 receives the sum.
    ''' </summary>
    Private Sub AddButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddButton.Click
        Dim lenm As Integer : Dim lenj As Integer, l As Integer
        Dim i As Single
        Dim cycles As Single : Dim k As Integer
        Dim lenai As Integer : Dim uni1, uni2 As Object : Dim n9 As Integer
        Dim in1(100), in2(100), in3(100) As Long
        Dim inm(100), inj(100), inr(100) As Object
        Dim temp As String : Dim uout As String : temp = "" : uout = ""
        cycles = Val(Taddpar1.Text) : k = Val(Tint.Text) : Tn3.Text = "" : l = 0 : lenj = 0 : lenai = 0
        If k = 0 Then Taddpar2.Text = "" Else Taddpar3.Text = ""
        If k > 0 Then '--------------------------------------------------use int array
            Asci_Int_array(Tn1.Text, n9, in1, l, lenm) : Asci_Int_array(Tn2.Text, n9, in2, lenj, lenm)
            Application.DoEvents() 'Message: Enable control use ...
            uni1 = Timer
            For i = 1 To cycles
                ' As in MulButton, a single-element second operand goes to the scalar routine as
                ' in2(1).
                If lenj = 1 Then
                    Add_C_Int_array(in1, l, in2(1), in3, lenai)
                Else
                    Add_Int_array(in1, l, in2, lenj, in3, lenai)
                End If
            Next i
            uni2 = Timer 'get second time
            Array_Int_Asci(in3, lenai, temp) : Tn3.Text = temp
        Else '------------------------------------------------------------use array as function
            Asci_array(Tn1.Text, n9, inm, l, lenm) : Asci_array(Tn2.Text, n9, inj, lenj, lenm)
            Application.DoEvents() 'Message: Enable control use ...
            uni1 = Timer
            For i = 1 To cycles
                Add_array(inm, l, inj, lenj, inr, lenai)
            Next i
            uni2 = Timer 'get second time
            Array_Asci(inr, lenai, temp) : Tn3.Text = temp
        End If
        'print used time
        Dim total As Object : Dim tfmt As String : total = uni2 - uni1 : total = (total * 1000) / (cycles)
        tfmt = "##.#####" : USINGX(total, tfmt, uout) : If k = 0 Then Taddpar2.Text = uout Else Taddpar3.Text = uout
    End Sub
    ''' <summary>
    ''' Runs the subtraction routines on Tn1 and Tn2 in that argument order, timed over Tsubpar1
    ''' cycles, with the timing in Tsubpar2 or Tsubpar3. Tnn3 again follows from Tn3_TextChanged.
    ''' </summary>
    Private Sub SubButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SubButton.Click
        Dim lenm As Integer : Dim lenj As Integer, l As Integer
        Dim i As Single
        Dim cycles As Single : Dim k As Integer
        Dim lenai As Integer : Dim uni1, uni2 As Object : Dim n9 As Integer
        Dim in1(100), in2(100), in3(100) As Long
        Dim inm(100), inj(100), inr(100) As Object
        Dim temp As String : Dim uout As String : temp = "" : uout = ""
        cycles = Val(Tsubpar1.Text) : k = Val(Tint.Text) : Tn3.Text = "" : l = 0 : lenj = 0 : lenai = 0
        If k = 0 Then Tsubpar2.Text = "" Else Tsubpar3.Text = ""
        If k > 0 Then '-------------------------------------------------------------use Int array
            Asci_Int_array(Tn1.Text, n9, in1, l, lenm) : Asci_Int_array(Tn2.Text, n9, in2, lenj, lenm)
            Application.DoEvents() 'Message: Enable control use ...
            uni1 = Timer
            For i = 1 To cycles
                Sub_Int_array(in1, l, in2, lenj, in3, lenai)
            Next i
            uni2 = Timer 'get second time
            Array_Int_Asci(in3, lenai, temp) : Tn3.Text = temp
        Else '-----------------------------------------------------------------use as array as function
            Asci_array(Tn1.Text, n9, inm, l, lenm) : Asci_array(Tn2.Text, n9, inj, lenj, lenm)
            Application.DoEvents() 'Message: Enable control use ...
            uni1 = Timer
            For i = 1 To cycles
                Sub_array(inm, l, inj, lenj, inr, lenai)
            Next i
            uni2 = Timer 'get second time
            Array_Asci(inr, lenai, temp) : Tn3.Text = temp
        End If
        'print used time
        Dim total As Object : Dim tfmt As String : total = uni2 - uni1 : total = (total * 1000) / (cycles)
        tfmt = "##.#####" : USINGX(total, tfmt, uout) : If k = 0 Then Tsubpar2.Text = uout Else Tsubpar3.Text = uout
    End Sub
    ''' <summary>
    ''' Keeps Tnn1 tied to Tn1: any write to Tnn1, whether typed or from code, is replaced by the
    ''' group count of Tn1's length when digl &gt; 0 and Tn1 has text. The length here is not
    ''' trimmed, unlike in Tn1_TextChanged, so surrounding spaces count.
    ''' </summary>
    Private Sub Tnn1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tnn1.TextChanged
        Dim mc As Integer : mc = Len(Tn1.Text)
        If digl > 0 And mc > 0 Then
            Dim jtn As Integer : jtn = Int((mc - 1) / digl) + 1 : Tnn1.Text = jtn
        End If
    End Sub
    ''' <summary>
    ''' Applies the same rule for Tnn2 against Tn2's untrimmed length.
    ''' </summary>
    Private Sub Tnn2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tnn2.TextChanged
        Dim mc As Integer : mc = Len(Tn2.Text)
        If digl > 0 And mc > 0 Then
            Dim jtn As Integer : jtn = Int((mc - 1) / digl) + 1 : Tnn2.Text = jtn
        End If
    End Sub
    ''' <summary>
    ''' Applies the same rule for Tnn3; this is why the leni that MulButton stores does not remain
    ''' visible whenever Tn3 has text.
    ''' </summary>
    Private Sub Tnn3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tnn3.TextChanged
        Dim mc As Integer : mc = Len(Tn3.Text)
        If digl > 0 And mc > 0 Then
            Dim jtn As Integer : jtn = Int((mc - 1) / digl) + 1 : Tnn3.Text = jtn
        End If
    End Sub
    ''' <summary>
    ''' Applies the same rule for Tnn4, overriding the lengths stored by the divide, root, exponent
    ''' and prime buttons.
    ''' </summary>
    Private Sub Tnn4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tnn4.TextChanged
        Dim mc As Integer : mc = Len(Tn4.Text)
        If digl > 0 And mc > 0 Then
            Dim jtn As Integer : jtn = Int((mc - 1) / digl) + 1 : Tnn4.Text = jtn
        End If
    End Sub
    Private Sub Tnn5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tnn5.TextChanged
        Dim mc As Integer : mc = Len(Tn5.Text)
        If digl > 0 And mc > 0 Then
            Dim jtn As Integer : jtn = Int((mc - 1) / digl) + 1 : Tnn5.Text = jtn
        End If
    End Sub
    ''' <summary>
    ''' Applies the same rule for Tnn6 against Tn6's untrimmed length.
    ''' </summary>
    Private Sub Tnn6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tnn6.TextChanged
        Dim mc As Integer : mc = Len(Tn6.Text)
        If digl > 0 And mc > 0 Then
            Dim jtn As Integer : jtn = Int((mc - 1) / digl) + 1 : Tnn6.Text = jtn
        End If
    End Sub
    Private Sub Tnn7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tnn7.TextChanged
        Dim mc As Integer : mc = Len(Tn7.Text)
        If digl > 0 And mc > 0 Then
            Dim jtn As Integer : jtn = Int((mc - 1) / digl) + 1 : Tnn7.Text = jtn
        End If
    End Sub
    ''' <summary>
    ''' Recomputes Tnn1 whenever Tn1 changes, using the trimmed length. With digl = 9, a 9-digit
    ''' value gives 1 and a 10-digit one gives Int(9/9) + 1 = 2. An empty or all-space box leaves
    ''' Tnn1 as it was.
    ''' </summary>
    Private Sub Tn1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tn1.TextChanged
        Dim mc As Integer : mc = Len(Trim(Tn1.Text))
        If digl > 0 And mc > 0 Then
            Dim jtn As Integer : jtn = Int((mc - 1) / digl) + 1 : Tnn1.Text = jtn
        End If
    End Sub
    Private Sub Tn2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tn2.TextChanged
        Dim mc As Integer : mc = Len(Trim(Tn2.Text))
        If digl > 0 And mc > 0 Then
            Dim jtn As Integer : jtn = Int((mc - 1) / digl) + 1 : Tnn2.Text = jtn
        End If
    End Sub
    Private Sub Tn3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tn3.TextChanged
        Dim mc As Integer : mc = Len(Trim(Tn3.Text))
        If digl > 0 And mc > 0 Then
            Dim jtn As Integer : jtn = Int((mc - 1) / digl) + 1 : Tnn3.Text = jtn
        End If
    End Sub
    Private Sub Tn4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tn4.TextChanged
        Dim mc As Integer : mc = Len(Trim(Tn4.Text))
        If digl > 0 And mc > 0 Then
            Dim jtn As Integer : jtn = Int((mc - 1) / digl) + 1 : Tnn4.Text = jtn
        End If
    End Sub
    ''' <summary>
    ''' Applies the same update for Tn5, which the divide, root, exponent, prime and Fermat buttons
    ''' fill with their second result.
    ''' </summary>
    Private Sub Tn5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tn5.TextChanged
        Dim mc As Integer : mc = Len(Trim(Tn5.Text))
        If digl > 0 And mc > 0 Then
            Dim jtn As Integer : jtn = Int((mc - 1) / digl) + 1 : Tnn5.Text = jtn
        End If
    End Sub
    Private Sub Tn6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tn6.TextChanged
        Dim mc As Integer : mc = Len(Trim(Tn6.Text))
        If digl > 0 And mc > 0 Then
            Dim jtn As Integer : jtn = Int((mc - 1) / digl) + 1 : Tnn6.Text = jtn
        End If
    End Sub
    ''' <summary>
    ''' Changes to Tn7, including the preset writes from Form1_Load and Tgprimepar1_Click, refresh
    ''' Tnn7 here.
    ''' </summary>
    Private Sub Tn7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tn7.TextChanged
        Dim mc As Integer : mc = Len(Trim(Tn7.Text))
        If digl > 0 And mc > 0 Then
            Dim jtn As Integer : jtn = Int((mc - 1) / digl) + 1 : Tnn7.Text = jtn
        End If
    End Sub
End Class
