' Main runs one test session driven by Form1's text boxes. It reads the mode settings, derives two
' odd starting values and their product n, and, when the direction setting is 1, tries each base
' d1 from 2 to Txmax, reporting a status code and a timing per base on Form2. With op below 2 the
' values are Long numbers passed through GETPRIEM; with op 2 they are digit arrays converted to
' and from strings by Asci_array and Array_Asci, and only op 2 does any work inside the per-base
' loop. Values computed once before the loop (nnxy, strhalf, ngg1, korney, strkq) are reused for
' every base. Module-level variables such as GCD_array_test, amax, GCDpar1 and Getapar1 are shared
' with the called routines, and every exit, normal or early, passes through ShowStart.
Option Strict Off
Option Explicit On
Partial Module Module1
    Sub Main()
        Dim ik As Long
        Dim pm11 As Long
        Dim nn As Integer
        Dim iscycl As Object
        Dim k As Integer
        Dim ng5 As Integer
        Dim nxy As Integer
        Dim ng1 As Integer
        Dim rnk As Integer
        Dim rg2 As Integer
        Dim rg1 As Integer
        Dim rkp1 As Integer
        Dim rn1 As Integer
        Dim rx As Integer
        Dim gg As Integer
        Dim rckq As Integer
        Dim rkp As Integer
        Dim ng2 As Integer
        Dim rg11 As Integer
        Dim rmjzx As Integer

        Dim op As Integer
        Dim oq As Integer
        Dim dtime1 As Object
        Dim net As Object
        Dim par2 As Object
        Dim j1 As Integer
        Dim rcc As Integer
        Dim rbase As Integer
        Dim rc As Integer
        Dim tu As Integer

        Dim nv As Object
        Dim kq As Object
        Dim pm22 As Object
        Dim ipv As Integer
        Dim fpm1 As Object
        Dim rk As Integer
        Dim strpm1 As String
        Dim begin_time1 As Object
        Dim endtime1 As Object
        Dim ntest_pring As Integer
        Dim strs As String
        Dim d1 As Object
        Dim qq As Long
        Dim fab As Object

        Dim nspp1p2(100) As Object
        Dim korney(100) As Object
        Dim nmjzx(100) As Object
        Dim yy1(100) As Object
        Dim nk(100) As Object
        Dim xx1(100) As Object
        Dim xx2(100) As Object
        Dim ckq(100) As Object
        Dim ncc(100) As Object
        Dim nbase(100) As Object
        Dim nnxy(100) As Object
        Dim cc_array(100) As Object
        Dim marrsd_array(100) As Object
        Dim ngg1(100) As Object
        Dim g11(100) As Object
        Dim nmulm(100) As Object
        Dim hh1(100) As Object
        Dim aa6(100) As Object

        Dim strhalf As String = ""
        Dim strpm11 As String = ""
        Dim strpm22 As String = ""
        Dim strnxy As String = ""
        Dim strrsd As String = ""
        Dim strkq As String = ""
        Dim strxy As String = ""
        Dim strmjzx As String = ""
        Dim strsqr As String = ""
        Dim strmax As String = ""
        Dim strmulm As String = ""
        Dim strq As String = ""
        Dim strstr1 As String = ""
        Dim strkp As String = ""
        Dim strqq As String = ""
        Dim strdtime1 As String = ""

        ntest_pring = 0

        ' Stored in a module-level variable, so it is read by routines outside Main rather than
        ' here.
        frontback_test = Val(Form1.Tfrontback.Text)

        ' op picks Long arithmetic (below 2) or digit arrays (2), tu picks the path that builds
        ' xx1 inside the loop (2 or 3), and j1 is the number of timed repetitions for each base.
        op = Val(Form1.TArray_Logic.Text)
        ipv = Val(Form1.Ttestpriem.Text)
        j1 = Val(Form1.Tloopc.Text)
        tu = Val(Form1.TMethod.Text)

        Form2.Visible = True
        Application.DoEvents()

        ' Hidden while the loops call DoEvents, so a click cannot start Main again. It is shown
        ' only at ShowStart.
        Form1.ButtonStart.Visible = False
        ' All three test flags are cleared on every Start, so a test chosen on an earlier run
        ' cannot carry into this one.
        GCD_array_test = 0
        GCD_array_test2 = 0
        Geta_mod2_array_test = 0
        Form1.LTestMesg.Text = ""
        rk = Val(Form1.Ttest.Text)
        ' Val reads empty or non-numeric text as 0.

        Form1.LTestMesg.Text = ""

        ' Output boxes are cleared first, so a run that stops early through ShowStart leaves no
        ' stale values from the previous run.
        Form1.Tpm11.Text = "0"
        Form1.Tpm22.Text = "0"


        Form1.Tper.Text = "0"
        Form1.Tnn.Text = "0"

        ' rk selects at most one test. Each test copies its cycle count from its own Tncycli box,
        ' clears the two result boxes that are filled later (at the nn = 99 exits), and forces j1
        ' = 1 so each base gets a single repetition.
        If rk = 1 Then
            GCD_array_test = Form1.Tncycli1.Text
            Form1.LTestMesg.Text = "GCD_array_test1"

            Form1.Tpar10.Text = "0"
            Form1.Tpar20.Text = "0"
            j1 = 1

        End If
        If rk = 2 Then
            GCD_array_test2 = Form1.Tncycli2.Text
            Form1.LTestMesg.Text = "GCD_array_test2"

            Form1.Tpar11.Text = "0"
            Form1.Tpar21.Text = "0"
            j1 = 1

        End If
        If rk = 3 Then
            Geta_mod2_array_test = Form1.Tncycli3.Text
            Form1.LTestMesg.Text = "Geta_mod2_test"

            Form1.Tpar12.Text = "0"
            Form1.Tpar22.Text = "0"
            j1 = 1

        End If
        Form1.ButtonStart.Text = "Start"

        ' This conversion does not use Val, so under Option Strict Off the text must be numeric.
        ' Only the value 1 runs the per-base loop below.
        oq = Form1.Tdirection.Text
        qq = Val(Form1.Txmax.Text)

        ' par2 is passed to every array routine below, and nv to GETPRIEM, so both start from 0.
        nv = 0

        d1 = 0
        par2 = 0

        ' Makes the starting values odd, for example 10 becomes 11. Values that are already odd
        ' are left unchanged. op = 2 does this on the exact digit arrays below.
        If op < 2 Then
            ik = Val(Form1.Tpm1.Text)
            If ik Mod 2 = 0 Then
                Form1.Tpm1.Text = Str(ik + 1)
            End If
            ik = Val(Form1.Tpm2.Text)
            If ik Mod 2 = 0 Then
                Form1.Tpm2.Text = ik + 1
            End If
        End If


        ' Long path: each value goes through GETPRIEM, and n is their product. For example, pm11 =
        ' 11 and pm22 = 13 give n = 143, which is written to Tnn.
        If op < 2 Then
            ik = Val(Form1.Tpm1.Text)

            GETPRIEM(ik, pm11, nv)

            Form1.Tpm11.Text = pm11
            strpm1 = "pm1" + Str(pm11)
            kq = pm11

            ik = Val(Form1.Tpm2.Text)

            pm22 = 0
            GETPRIEM(ik, pm22, nv)

            Form1.Tpm22.Text = pm22
            strpm1 = strpm1 & " pm2" + Str(pm22)

            nv = kq * pm22

            strpm1 = strpm1 & " n" + Str(nv)
            net = Testpower(nv)
            If ntest_pring = 1 Then
            End If

            Form1.Tnn.Text = nv
        End If
        ' Exact path: each text value becomes a digit array with its count (cc_array/rcc and
        ' nspp1p2/gg). Only element 1 is tested and incremented.
        If op = 2 Then
            strpm11 = Form1.Tpm1.Text
            k = 0
            rcc = 0
            Asci_array(strpm11, k, cc_array, rcc, nn)
            If cc_array(1) Mod 2 = 0 Then
                cc_array(1) = cc_array(1) + 1
            End If
            If j1 = 1 Then
                Print_array(" Prm1 ", cc_array, rcc)
            End If
            If ipv = 1 Then
                ' The same array is passed as both input and output, so the value is replaced in
                ' place before it is written back to Tpm1.
                GETPRIEM_array(cc_array, rcc, cc_array, rcc)
            End If
            Array_Asci(cc_array, rcc, strpm11)
            Form1.Tpm1.Text = strpm11
            ' Lets Form1 repaint the new value before the slower steps that follow.
            System.Windows.Forms.Application.DoEvents()
            strpm1 = "pm1" & strpm11
            strpm22 = Form1.Tpm2.Text
            Asci_array(strpm22, k, nspp1p2, gg, nn)
            If nspp1p2(1) Mod 2 = 0 Then
                nspp1p2(1) = nspp1p2(1) + 1
            End If
            If ipv = 1 Then
                GETPRIEM_array(nspp1p2, gg, nspp1p2, gg)
            End If
            Array_Asci(nspp1p2, gg, strpm22)
            Form1.Tpm2.Text = strpm22
            System.Windows.Forms.Application.DoEvents()
            strpm1 = strpm1 & " pm2 " & strpm22
            ' nnxy/nxy holds n. It is passed as the fixed modulus-like argument to every
            ' Modular_exp_array, Modular_2_exp_array, Geta and GCD_array call in the loop.
            Mul_array(cc_array, rcc, nspp1p2, gg, nnxy, nxy)

            Array_Asci(nnxy, nxy, strnxy)
            If j1 = 1 Then
            End If
            Form1.Tnn.Text = strnxy
            strpm1 = strpm1 & " n " & strnxy

            ' The result of Add_array and Div_2_array is kept as the string strhalf, because the
            ' loop rebuilds arrays from it instead of keeping yy1, which is overwritten later.
            Add_array(cc_array, rcc, nspp1p2, gg, yy1, ng1)
            Div_2_array(yy1, ng1, yy1, ng1, hh1, rg1)

            Array_Asci(yy1, ng1, strhalf)
            Form1.Tpm11.Text = strhalf

            ' ngg1/ng2 from Sqr_array is subtracted at the d1 = 2 setup to form korney and nk.
            Sqr_array(nnxy, nxy, ngg1, ng2, g11, rg11)
            Array_Asci(ngg1, ng2, strsqr)
            Form1.Tpm22.Text = strsqr
        End If

        ' Resetting the box to "0" means the GETPRIEM_array search runs only on the Start where it
        ' was requested.
        If ipv = 1 Then
            Form1.Ttestpriem.Text = "0"
        End If

        ' If Txmax is below 2, the loop body never runs and control goes straight to ShowStart.
        If oq = 1 Then
            For d1 = 2 To qq
                System.Windows.Forms.Application.DoEvents()
                If ntest_pring = 1 Then
                End If

                ' The clock is restarted after the d1 = 2 setup, so only the j1 repetitions are
                ' timed. With op below 2 the interval covers almost no work.
                begin_time1 = DateAndTime.Timer
                strs = ""
                strpm1 = ""
                If op = 2 Then
                    ' One-time setup on the first base: korney (strhalf minus ngg1) and amax come
                    ' from it, and nk/strkq hold the result of n plus one, passed through
                    ' Div_2_array, minus ngg1. The tu = 3 path reads strkq and korney later.
                    If d1 = 2 Then

                        rnk = 0
                        Asci_array(strhalf, k, nk, rnk, nn)
                        If j1 = 1 Then
                        End If
                        ng5 = 0
                        Sub_array(nk, rnk, ngg1, ng2, korney, ng5)
                        Array_Asci(korney, ng5, strmax)
                        amax = Val(strmax)
                        If j1 = 1 Then
                        End If
                        Add_array(nnxy, nxy, one, lone, yy1, ng1)

                        Div_2_array(yy1, ng1, marrsd_array, rkp, aa6, rkp1)

                        Sub_array(marrsd_array, rkp, ngg1, ng2, nk, rnk)

                        Array_Asci(nk, rnk, strkq)

                        If j1 = 1 Then
                        End If
                        System.Windows.Forms.Application.DoEvents()

                    End If


                    ' Form2 is first shown with empty results for this base, then refreshed with
                    ' the outcome at the end of the iteration.
                    DisplayForm2(d1, "", "", "", "", "", 0)
                    System.Windows.Forms.Application.DoEvents()

                    begin_time1 = DateAndTime.Timer
                    For iscycl = 1 To j1

                        ' tu = 2 leaves in xx1/rn1 the result of n plus one through Div_2_array,
                        ' minus the value parsed back from strhalf. xx1 is consumed after this If.
                        If tu = 2 Then


                            Add_array(nnxy, nxy, one, lone, yy1, ng1)

                            Array_Asci(yy1, ng1, strnxy)
                            If j1 = 1 Then
                            End If


                            Div_2_array(yy1, ng1, nk, rnk, aa6, rkp1)

                            Array_Asci(nk, rnk, strkq)
                            If j1 = 1 Then
                            End If

                            Asci_array(strhalf, k, hh1, rg1, nn)

                            Array_Asci(nk, rnk, strkq)
                            If j1 = 1 Then
                            End If


                            Array_Asci(hh1, rg1, strrsd)
                            If j1 = 1 Then
                            End If


                            Sub_array(nk, rnk, hh1, rg1, xx1, rn1)

                            Array_Asci(xx1, rn1, strxy)
                            If j1 = 1 Then
                            End If


                        End If


                        ' For tu = 3 the expensive Modular_2_exp_array and Geta steps run only
                        ' when d1 = 2. The result string strxy is kept and reparsed into xx1 for
                        ' every later base in the Else branch.
                        If tu = 3 Then

                            If d1 = 2 Then
                                Asci_array(strkq, k, nk, rnk, nn)

                                Modular_2_exp_array(nk, rnk, nnxy, nxy, nmjzx, rmjzx, par2, nn)

                                Array_Asci(nmjzx, rmjzx, strmjzx)

                                If j1 = 1 Then
                                End If

                                If j1 = 1 Then

                                    Modular_2_exp_array(korney, ng5, nnxy, nxy, nmulm, rg2, par2, nn)
                                    Array_Asci(nmulm, rg2, strmulm)

                                    If j1 = 1 Then
                                    End If
                                End If


                                If j1 = -1 Then

                                    Geta_mod2_Array(nmulm, rg2, hh1, rg1, nnxy, nxy)
                                    Array_Asci(hh1, rg1, strrsd)
                                    If j1 = 1 Then
                                    End If

                                    Array_Asci(nk, rnk, strkq)

                                    If j1 = 1 Then
                                    End If


                                End If


                                ' nn is an output of this call and decides whether the run stops
                                ' before xx1 is built.
                                Geta_mod2_Array_Simple(nmjzx, rmjzx, hh1, rg1, nnxy, nxy, nn)


                                ' nn = 99 stops the whole run after copying the Geta parameters
                                ' into Form1. The jump to ShowStart still shows the Start button
                                ' again.
                                If nn = 99 Then
                                    Form1.Tpar12.Text = Getapar1

                                    Form1.Tpar22.Text = Getapar2

                                    GoTo ShowStart
                                End If

                                If nn > 0 Then
                                    ' Any other positive nn ends the run; ShowStart shows the Start
                                    ' button again.
                                    GoTo ShowStart
                                End If

                                Array_Asci(hh1, rg1, strrsd)

                                If j1 = 1 Then
                                End If
                                Array_Asci(nk, rnk, strkq)

                                If j1 = 1 Then
                                End If

                                Sub_array(nk, rnk, hh1, rg1, xx1, rn1)

                                Array_Asci(xx1, rn1, strxy)

                                If j1 = 1 Then
                                End If

                                ' Shows the xx1 value that every later base reuses.
                                Form1.Tper.Text = strxy

                            Else

                                Asci_array(strxy, k, xx1, rn1, nn)

                            End If

                        End If


                        ' xx1 is split into xx2 and nk. The power tests run only when nk(1) is 0;
                        ' any other value falls through to NextE1 and the status "T3".
                        Div_2_array(xx1, rn1, xx2, rx, nk, rnk)
                        If nk(1) = 0 Then


                            Array_Asci(xx1, rn1, strq)
                            If j1 = 1 Then
                            End If
                            ' "T11" marks that the first power test started.
                            strs = "T11"
                            ' Clearing the output strings keeps DisplayForm2 from showing results
                            ' left by an earlier base or repetition.
                            fpm1 = xx2(1)
                            nbase(1) = d1
                            rbase = 1
                            strkp = ""
                            strqq = ""
                            strstr1 = ""
                            xx2(1) = fpm1

                            rc = 0
                            ' ncc/rc receives the result for base nbase (holding d1) and exponent
                            ' xx2. The chain below repeats this at most four times, passing the
                            ' exponent through Div_2_array between calls.
                            Modular_exp_array(nbase, rbase, xx2, rx, nnxy, nxy, ncc, rc, par2, nn)

                            Array_Asci(ncc, rc, strstr1)
                            If j1 = 1 Then
                            End If
                            If nn <= 0 Then

                                ' Val turns the result digits into a number, so fab = 1 holds only
                                ' when the result string reads as exactly 1. In that case the next
                                ' stage runs.
                                fab = Val(strstr1)

                                If fab = 1 Then

                                    Array_Asci(xx2, rx, strq)

                                    Div_2_array(xx2, rx, xx1, rn1, nk, rnk)
                                    ' If halving the exponent gives nk(1) = 1, the chain stops
                                    ' with status "T3" instead of running another call.
                                    If nk(1) = 1 Then
                                        GoTo NextE1
                                    End If

                                    Modular_exp_array(nbase, rbase, xx1, rn1, nnxy, nxy, ncc, rc, par2, nn)
                                    Array_Asci(ncc, rc, strstr1)
                                    If j1 = 1 Then
                                    End If
                                    ' Unlike the GCD block below, a positive nn here ends only
                                    ' this repetition (via NextE1), not the whole run.
                                    If nn > 0 Then
                                        GoTo NextE1
                                    End If

                                    fab = Val(strstr1)
                                    If fab = 1 Then
                                        Array_Asci(xx1, rn1, strq)

                                        Div_2_array(xx1, rn1, xx2, rx, nk, rnk)

                                        If nk(1) = 1 Then
                                            GoTo NextE1
                                        End If

                                        Modular_exp_array(nbase, rbase, xx2, rx, nnxy, nxy, ncc, rc, par2, nn)
                                        Array_Asci(ncc, rc, strstr1)
                                        If j1 = 1 Then
                                        End If
                                        If nn > 0 Then
                                            GoTo NextE1
                                        End If
                                        fab = Val(strstr1)
                                        If fab = 1 Then
                                            Array_Asci(xx2, rx, strq)
                                            Div_2_array(xx2, rx, xx1, rn1, nk, rnk)

                                            If nk(1) = 1 Then
                                                GoTo NextE1
                                            End If


                                            Modular_exp_array(nbase, rbase, xx1, rn1, nnxy, nxy, ncc, rc, par2, nn)
                                            Array_Asci(ncc, rc, strstr1)
                                            If j1 = 1 Then
                                            End If
                                            If nn > 0 Then
                                                GoTo NextE1
                                            End If
                                            fab = Val(strstr1)
                                            ' All four calls returned 1. Exit For leaves the
                                            ' repetition loop at once, so strs stays "T1?" for
                                            ' this base.
                                            If fab = 1 Then
                                                strs = "T1?"
                                                Exit For ' Program output1 T1? !!!
                                            End If
                                        End If


                                    End If
                                End If
                            ElseIf j1 = 1 Then
                            End If

                            ' Reached whenever a stage result is not 1, or when the first call set
                            ' nn above 0. fab keeps the original element 1 of the result, so the
                            ' two GCD_array calls use the result plus 1 here and minus 1 at the
                            ' next adjustment. For example, element value 5 becomes 6, then 4.
                            fab = ncc(1)
                            ncc(1) = fab + 1
                            GCD_array(ncc, rc, nnxy, nxy, ckq, rckq, par2, nn)

                            ' nn = 99 copies the GCD parameters into the result boxes of test 1
                            ' when rk is 1, and into those of test 2 otherwise, then stops the
                            ' run.
                            If nn = 99 Then

                                If rk = 1 Then

                                    Form1.Tpar10.Text = GCDpar1

                                    Form1.Tpar20.Text = GCDpar2

                                Else

                                    Form1.Tpar11.Text = GCDpar1

                                    Form1.Tpar21.Text = GCDpar2
                                End If

                                GoTo ShowStart
                            End If

                            If nn > 0 Then
                                GoTo ShowStart
                            End If
                            Array_Asci(ckq, rckq, strkp)
                            If j1 = 1 Then
                            End If

                            ' Only element 1 of the GCD result is compared with element 1 of the
                            ' incremented value. A difference with nn exactly 0 gives "T1" plus a
                            ' second GCD stored in strqq; otherwise the status is "T4".
                            If ckq(1) <> ncc(1) And nn = 0 Then

                                strs = "T1"
                                ncc(1) = fab - 1
                                GCD_array(ncc, rc, nnxy, nxy, ckq, rckq, par2, nn)

                                Array_Asci(ckq, rckq, strqq)

                                If j1 <> 1 Then
                                End If
                            Else

                                strs = "T4"
                            End If

                            ' Skips NextE1, so "T1" or "T4" is not overwritten by "T3".
                            Continue For
                        End If
' Reached by the GoTo jumps from the chain or by falling through when nk(1) was not 0 at the first
' split.
NextE1:
                        If nn > 0 Then
                        End If

                        strs = "T3"
                    Next iscycl

                    strpm1 = strpm1 & "  " & strq & " "
                    strpm1 = strpm1 & strs
                    strpm1 = strpm1 & " y " & strstr1 & " p " & strkp & " q " & strqq
                End If

                endtime1 = DateAndTime.Timer
                dtime1 = endtime1 - begin_time1
                ' Timer counts seconds since midnight, so a run that crosses midnight gives a
                ' negative difference. For example, begin 86399.5 and end 0.7 give -86398.8, and
                ' adding 86400 yields 1.2 seconds.
                If dtime1 < 0 Then
                    dtime1 = dtime1 + 86400.0#
                End If

                ' Converts to milliseconds per repetition. For example, 1.2 seconds with j1 = 4
                ' gives 1200 / 4 = 300.
                dtime1 = (dtime1 * 1000) / j1

                USINGX(dtime1, "####.####", strdtime1)

                strpm1 = strpm1 & " Dtime" & strdtime1

                ' Sends this base's exponent string, status code, power result, both GCD strings
                ' and the formatted time to Form2.
                DisplayForm2(d1, strq, strs, strstr1, strkp, strqq, strdtime1)

            Next d1


        End If

' Every path ends here, normal completion and each early GoTo alike, so the Start button hidden at
' the top is always shown again.
ShowStart:
        Form1.ButtonStart.Visible = True

    End Sub
End Module
