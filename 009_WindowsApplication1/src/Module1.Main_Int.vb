' Runs one integer test from the Form1 settings. It makes both factors pm1 and pm2 odd. In array
' mode it parses them into Int64 arrays, multiplies them into n (pn), and shows their halved sum
' and the Sqr_Int_array result of n. When direction is 1, each base frontback from 2 to xmax is
' timed over loopc rounds: a value p is derived from (n+1)/2, then p is halved while frontback
' raised to each half modulo n stays 1, or GCDs of that power plus or minus one with n are taken,
' and each base's day1 verdict and milliseconds go to DisplayForm2. Helpers pass results only
' through shared local arrays and length variables, so call order matters, and any positive h
' result ends the run at skip_logic.
Partial Module Module1

  Sub Main_Int()
        Dim pm1, pm2 As Int64, pm1_len As Int32, pm2_len As Int32, h As Int32, cpow_max As Int32
        Dim test, n_testpriem, n_array_logic, loopc As Int32
        Dim frontback
        Dim roundi As Integer
        Dim mp_length, qq_length As Int32
        Dim str1, day1 As String
        Dim StartTime, endTime, dtime
        Dim friends_test As Int32
        Dim hp, hy, pow_break
        Dim hj, hr, k As Int32
        Dim dmod_length, r1_length, dmod1_length, p_length, pq As Int32
        Dim dda_length, np1_length, ddia_length, ddai_length, x0_length As Int32
        Dim ibase_length, ymod_length As Int32

        Dim m2t(100), p1(100) As Int64
        Dim x0(100), mx(100), Nk(100), p(100), yp(100), dda(100) As Int64
        Dim ymod(100), ibase(100), pn(100), m1(100), np1(100), ddia(100), ddai(100), dmod(100), r1(100), dmod1(100) As Int64

        Dim mp_asci As String = "", pm1_asci As String = "", pm2_asci As String = "", n_asci As String = ""
        Dim r2_asci As String = "", Nk_asci As String = "", p2_asci As String = "", q_asci As String = ""
        Dim ddia_asci As String = "", p1_asci As String = "", q2_asci As String = "", pq_asci As String = ""
        Dim y3 As String = "", y1 As String = "", y2 As String = "", DTime_asci As String = ""

        friends_test = 0

        ' Val turns each setting box into a number, and text that is not numeric gives 0;
        ' frontback_test and later amax are module-level, not locals.
        frontback_test = Val(Form1.Tfrontback.Text)
        n_array_logic = Val(Form1.TArray_Logic.Text)
        n_testpriem = Val(Form1.Ttestpriem.Text)
        loopc = Val(Form1.Tloopc.Text)
        cpow_max = Val(Form1.TMethod.Text)

        ' Form2 is shown and DoEvents lets it paint before the long loop, and the start button
        ' stays hidden until skip_logic.
        Form2.Visible = True
        Application.DoEvents()
        Form1.ButtonIStart.Visible = False
        ione(1) = 1 : itwo(1) = 2
        GCD_Int_array_test = 0 : GCD_Int_array_test2 = 0 : Geta_mod2_Int_array_test = 0
        Form1.LTestMesg.Text = ""
        test = Val(Form1.Ttest.Text)
        Form1.LTestMesg.Text = ""

        Form1.Tpm11.Text = "0" : Form1.Tpm22.Text = "0"
        Form1.Tper.Text = "0" : Form1.Tnn.Text = "0"
        ' Tests 1 to 3 each load one helper test counter from its Tncycli box, clear that test's
        ' result boxes and force loopc to 1, so a single round is run and timed.
        If test = 1 Then
            GCD_Int_array_test = Form1.Tncycli1.Text
            Form1.LTestMesg.Text = "GCD_array_test1"
            Form1.Tpar30.Text = "0" : Form1.Tpar40.Text = "0"
            loopc = 1
        End If
        If test = 2 Then
            GCD_Int_array_test2 = Form1.Tncycli2.Text
            Form1.LTestMesg.Text = "GCD_array_test2"
            Form1.Tpar31.Text = "0" : Form1.Tpar41.Text = "0"
            loopc = 1
        End If
        If test = 3 Then
            Geta_mod2_Int_array_test = Form1.Tncycli3.Text
            Form1.LTestMesg.Text = "Geta_mod2_test"
            Form1.Tpar32.Text = "0" : Form1.Tpar42.Text = "0"
            loopc = 1
        End If
        Form1.ButtonIStart.Text = "IStart"
        Dim direction As Integer
        Dim xmax As Int64
        ' direction is assigned straight from text by implicit conversion, so non-numeric text
        ' raises an exception here, unlike the Val fields.
        direction = Form1.Tdirection.Text
        xmax = Val(Form1.Txmax.Text)

        frontback = 0 : pow_break = 0

        ' A nonzero remainder converts to True, so only an even value is changed. The array logic
        ' does this on the exact parsed arrays below.
        If n_array_logic <> 2 Then
            pm1 = Val(Form1.Tpm1.Text)
            If (pm1 Mod 2) Then 'pm1 is odd number
            Else
                Form1.Tpm1.Text = Str(pm1 + 1)
            End If
            pm2 = Val(Form1.Tpm2.Text)
            If (pm2 Mod 2) Then 'pm2 is odd number
            Else
                Form1.Tpm2.Text = pm2 + 1
            End If
        End If

        ' In array mode the factors can be any length; parity is fixed on element 1, the
        ' lowest-order element, and the adjusted values are written back so the boxes show the
        ' numbers actually used.
        If n_array_logic = 2 Then
            pm1_asci = Form1.Tpm1.Text
            hj = 0
            pm1_len = 0
            Asci_Int_array(pm1_asci, hj, m1, pm1_len, h)
            If (m1(1) Mod 2) Then 'pm1 is odd number
            Else
                m1(1) = m1(1) + 1
            End If
            If loopc = 1 Then Print_Int_array(" Prm1 ", m1, pm1_len)

            If (n_testpriem = 1) Then
                GETPRIEM_Int_array(m1, pm1_len, m1, pm1_len)
            End If
            Array_Int_Asci(m1, pm1_len, pm1_asci) : Form1.Tpm1.Text = pm1_asci
            Application.DoEvents()
            str1 = "pm1" & pm1_asci
            pm2_asci = Form1.Tpm2.Text
            Asci_Int_array(pm2_asci, hj, m2t, pm2_len, h)
            If (m2t(1) Mod 2) Then 'pm2 is odd number
            Else
                m2t(1) = m2t(1) + 1
            End If
            If (n_testpriem = 1) Then
                GETPRIEM_Int_array(m2t, pm2_len, m2t, pm2_len)
            End If
            Array_Int_Asci(m2t, pm2_len, pm2_asci) : Form1.Tpm2.Text = pm2_asci
            Application.DoEvents()
            str1 = str1 & " pm2 " & pm2_asci
            ' n = pm1*pm2 goes into pn with length mp_length, the modulus for every power and GCD
            ' below.
            Mul_Int_array(m1, pm1_len, m2t, pm2_len, pn, mp_length)
            Array_Int_Asci(pn, mp_length, n_asci)
            If (loopc = 1) Then
            End If
            Form1.Tnn.Text = n_asci
            str1 = str1 & " n " & n_asci
            ' mx becomes (pm1+pm2)/2 in place, and its text mp_asci is reparsed later as Nk and
            ' r1. Example: pm1 11 and pm2 13 give n 143 and mx 12.
            Add_Int_array(m1, pm1_len, m2t, pm2_len, mx, qq_length)
            Div_2_Int_array(mx, qq_length, mx, qq_length, r1, r1_length)
            Array_Int_Asci(mx, qq_length, mp_asci)
            Form1.Tpm11.Text = mp_asci
            Sqr_Int_array(pn, mp_length, ddia, ddia_length, ddai, ddai_length)
            Array_Int_Asci(ddia, ddia_length, ddia_asci)
            Form1.Tpm22.Text = ddia_asci
        End If

        If (n_testpriem = 1) Then
            Form1.Ttestpriem.Text = "0"
        End If
        ' Any direction other than 1 skips all testing and only restores the button.
        If (direction <> 1) Then GoTo skip_logic
        For frontback = 2 To xmax

            Application.DoEvents()
            If (friends_test = 1) Then
            End If

            StartTime = Timer
            day1 = "" : str1 = ""
            If (n_array_logic = 2) Then
                If (frontback = 2) Then
                    k = 0
                    Asci_Int_array(mp_asci, hj, Nk, k, h)

                    If loopc = 1 Then
                    End If
                    hr = 0
                    Sub_Int_array(Nk, k, ddia, ddia_length, p1, hr)
                    Array_Int_Asci(p1, hr, p1_asci)
                    amax = Val(p1_asci)
                    If loopc = 1 Then
                    End If
                    Add_Int_array(pn, mp_length, ione, lone, mx, qq_length)
                    Div_2_Int_array(mx, qq_length, np1, np1_length, dmod1, dmod1_length)
                    Sub_Int_array(np1, np1_length, ddia, ddia_length, Nk, k)
                    Array_Int_Asci(Nk, k, Nk_asci)
                    If loopc = 1 Then
                    End If
                    Application.DoEvents()
                End If
                DisplayForm2(frontback, "", "", "", "", "", 0)
                Application.DoEvents()
                StartTime = Timer

                ' The loopc rounds repeat the same work for timing, and p is rebuilt each round
                ' because the halving chain below writes into p.
                For roundi = 1 To loopc

                    ' With cpow_max 2, p = (n+1)/2 - (pm1+pm2)/2. With 11 and 13: 72 - 12 = 60.
                    If (cpow_max = 2) Then
                        Add_Int_array(pn, mp_length, ione, lone, mx, qq_length)
                        Array_Int_Asci(mx, qq_length, n_asci)
                        If loopc = 1 Then
                        End If
                        Div_2_Int_array(mx, qq_length, Nk, k, dmod1, dmod1_length)
                        Array_Int_Asci(Nk, k, Nk_asci)
                        If loopc = 1 Then
                        End If
                        Asci_Int_array(mp_asci, hj, r1, r1_length, h)
                        Array_Int_Asci(Nk, k, Nk_asci)
                        If loopc = 1 Then
                        End If
                        Array_Int_Asci(r1, r1_length, r2_asci)
                        If loopc = 1 Then
                        End If
                        Sub_Int_array(Nk, k, r1, r1_length, p, p_length)
                        Array_Int_Asci(p, p_length, p2_asci)

                        If loopc = 1 Then
                        End If

                    End If
                    If (cpow_max = 3) Then
                        If frontback = 2 Then
                            Asci_Int_array(Nk_asci, hj, Nk, k, h)
                            Modular_2_exp_Int_array(Nk, k, pn, mp_length, x0, x0_length, pow_break, h)
                            Array_Int_Asci(x0, x0_length, q_asci)
                            If loopc = 1 Then
                            End If
                            If loopc = 1 Then
                                Modular_2_exp_Int_array(Nk, k, pn, mp_length, x0, x0_length, pow_break, h)
                                Array_Int_Asci(x0, x0_length, q2_asci)
                                If loopc = 1 Then
                                End If
                            End If

                            ' This branch runs only when loopc is -1.
                            If loopc = -1 Then
                                Geta_mod2_Int_Array(dmod, dmod_length, r1, r1_length, pn, mp_length, h)
                                If h > 0 Then GoTo skip_logic
                                Array_Int_Asci(r1, r1_length, r2_asci)
                                If loopc = 1 Then
                                End If
                                Array_Int_Asci(Nk, k, Nk_asci)
                                If loopc = 1 Then
                                End If
                            End If

                            ' The r1 result is subtracted from Nk to give p. An h of 99 puts
                            ' Getapar3 and Getapar4 in test 3's boxes and ends the run, and any
                            ' other positive h also ends it.
                            Geta_mod2_Int_Array_Simple(x0, x0_length, r1, r1_length, pn, mp_length, h)

                            If h = 99 Then
                                Form1.Tpar32.Text = Getapar3
                                Form1.Tpar42.Text = Getapar4
                                GoTo skip_logic
                            End If

                            If h > 0 Then GoTo skip_logic
                            Array_Int_Asci(r1, r1_length, r2_asci)
                            If loopc = 1 Then
                            End If
                            Array_Int_Asci(Nk, k, Nk_asci)
                            If loopc = 1 Then
                            End If

                            Sub_Int_array(Nk, k, r1, r1_length, p, p_length)
                            Array_Int_Asci(p, p_length, p2_asci)
                            If loopc = 1 Then
                            End If
                            Form1.Tper.Text = p2_asci

                        Else
                            Asci_Int_array(p2_asci, hj, p, p_length, h)

                        End If
                    End If

                    ' Halves p, with the quotient in yp (length pq) and the remainder in Nk, so
                    ' Nk(1) = 0 means p is even; an odd p falls through to not_PSP and the verdict
                    ' T3.
                    Div_2_Int_array(p, p_length, yp, pq, Nk, k)
                    If Nk(1) = 0 Then
                        Array_Int_Asci(p, p_length, pq_asci)
                        If loopc = 1 Then
                        End If
                        day1 = "T11"
                        hy = yp(1)
                        ibase(1) = frontback
                        ibase_length = 1
                        y1 = "" : y2 = ""
                        y3 = ""
                        yp(1) = hy
                        ymod_length = 0
                        ' ymod = frontback^(p/2) mod n; with p 60 this is frontback^30 mod 143.
                        Modular_exp_Int_array(ibase, ibase_length, yp, pq, pn, mp_length, ymod, ymod_length, pow_break, h)
                        'x=ibase^yp mod n
                        Array_Int_Asci(ymod, ymod_length, y3)
                        If loopc = 1 Then
                        End If
                        ' An h of 0 or less means the power finished; Val(y3) compares the whole
                        ' decimal text with 1, and a positive h goes to not_PSP.
                        If h <= 0 Then
                            hp = Val(y3)
                            If hp = 1 Then
                                Array_Int_Asci(yp, pq, pq_asci)
                                ' pq_asci = p / 2 in asci
                                Div_2_Int_array(yp, pq, p, p_length, Nk, k)
                                If (Nk(1) = 1) Then GoTo not_PSP
                                'Strong PSP test
                                Modular_exp_Int_array(ibase, ibase_length, p, p_length, pn, mp_length, ymod, ymod_length, pow_break, h)
                                Array_Int_Asci(ymod, ymod_length, y3)
                                If (loopc = 1) Then
                                End If
                                If h > 0 Then GoTo not_PSP
                                hp = Val(y3)
                                If hp = 1 Then
                                    Array_Int_Asci(p, p_length, pq_asci)
                                    Div_2_Int_array(p, p_length, yp, pq, Nk, k)
                                    If (Nk(1) = 1) Then GoTo not_PSP
                                    Modular_exp_Int_array(ibase, ibase_length, yp, pq, pn, mp_length, ymod, ymod_length, pow_break, h)
                                    Array_Int_Asci(ymod, ymod_length, y3)
                                    If (loopc = 1) Then
                                    End If
                                    If h > 0 Then GoTo not_PSP
                                    hp = Val(y3)
                                    If hp = 1 Then
                                        Array_Int_Asci(yp, pq, pq_asci)
                                        Div_2_Int_array(yp, pq, p, p_length, Nk, k)
                                        If (Nk(1) = 1) Then GoTo not_PSP
                                        Modular_exp_Int_array(ibase, ibase_length, p, p_length, pn, mp_length, ymod, ymod_length, pow_break, h)
                                        Array_Int_Asci(ymod, ymod_length, y3)
                                        If loopc = 1 Then
                                        End If
                                        If h > 0 Then GoTo not_PSP
                                        hp = Val(y3)

                                        ' When four powers in a row are 1 (p/2, p/4, p/8, p/16),
                                        ' the verdict is T1? and Exit For leaves the round loop.
                                        If hp = 1 Then

                                            day1 = "T1?"
                                            Exit For
                                        End If
                                    End If
                                End If
                            Else
                                If loopc = 1 Then
                                End If
                            End If
                            ' Reached when a power was not 1; ymod holds the last power computed,
                            ' and 1 is added to element 1, the lowest-order element.
                            hp = ymod(1)
                            ymod(1) = hp + 1
                            ' dda = GCD(ymod+1, n). An h of 99 puts GCDpar3 and GCDpar4 in test
                            ' 1's boxes, or else in test 2's, and ends the run.
                            GCD_Int_array(ymod, ymod_length, pn, mp_length, dda, dda_length, pow_break, h)
                            If h = 99 Then
                                If test = 1 Then
                                    Form1.Tpar30.Text = GCDpar3
                                    Form1.Tpar40.Text = GCDpar4

                                    GoTo skip_logic
                                Else
                                    Form1.Tpar31.Text = GCDpar3
                                    Form1.Tpar41.Text = GCDpar4

                                    GoTo skip_logic

                                End If
                            End If

                            If h > 0 Then GoTo skip_logic
                            Array_Int_Asci(dda, dda_length, y1)

                            If loopc = 1 Then
                            End If
                            ' Only element 1 of dda is compared with ymod(1). On a mismatch with h
                            ' 0, the verdict is T1 and a second GCD, with hp-1 put in element 1,
                            ' goes to y2; otherwise the verdict is T4. Both Continue For paths
                            ' skip the T3 assignment.
                            If ((dda(1) <> ymod(1)) And (h = 0)) Then
                                day1 = "T1"
                                ymod(1) = hp - 1
                                GCD_Int_array(ymod, ymod_length, pn, mp_length, dda, dda_length, pow_break, h)
                                Array_Int_Asci(dda, dda_length, y2)
                                If loopc <> 1 Then Continue For
                                Continue For
                            Else
                                day1 = "T4"
                                Continue For
                            End If
                        End If
                    End If
' Reached for an odd p, a failed power or a chain that hit an odd exponent; each of these gives
' the verdict T3.
not_PSP:
                    If h > 0 Then
                    End If
                    day1 = "T3"
                Next roundi

                str1 = str1 & "  " & pq_asci & " "
                str1 = str1 & day1
                str1 = str1 & " y " & y3 & " p " & y1 & " q " & y2

            End If
            endTime = Timer

            dtime = endTime - StartTime
            ' Corrects for Timer wrapping at midnight: a start of 86399.5 and an end of 0.3 give
            ' -86399.2, plus 86400 is 0.8 s; multiplied by 1000 and divided by loopc 4, that is
            ' 200 ms per round.
            If (dtime < 0) Then
                dtime = dtime + 86400.0
            End If
            dtime = (dtime * 1000) / loopc
            USINGX(dtime, "####.####", DTime_asci) 'dtime in milliseconds

            str1 = str1 & " Dtime" & DTime_asci
            ' Adds one row per base with the halved p, the verdict, the power and both GCD
            ' results.
            DisplayForm2(frontback, pq_asci, day1, y3, y1, y2, DTime_asci)

        Next frontback

' Reached after the last base or from any early stop; the start button is shown again.
skip_logic:

        Form1.ButtonIStart.Visible = True

    End Sub


End Module
